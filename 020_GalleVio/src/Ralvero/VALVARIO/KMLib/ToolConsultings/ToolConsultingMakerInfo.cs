/*
 * Holds the maker side of a tool consulting case, with login ID, user name, mail address, company
 * and approval flag, read and written through an IniFlow, and checks that a login ID is set.
 */
using Ralvero.Common.Data;
using GalleVio;
using ShareLib;
using Ralvero.Common;
using LMLib;

namespace Ralvero.VALVARIO.KMLib.ToolConsultings {
  public class ToolConsultingMakerInfo : ConfigBase {

    /// <summary> ログインID </summary>
    public string LoginId { get; set; } = "";
    /// <summary> ユーザー名 </summary>
    public string UserName { get; set; } = "";
    /// <summary>
    /// メールアドレス
    /// </summary>
    public string MailAddress { get; set; } = "";
    /// <summary>
    /// 会社名
    /// </summary>
    public string Company { get; set; } = "";
    /// <summary>
    /// 承認済み
    /// </summary>
    public bool Approved { get; set; } = false;

    #region Ini
    /// <summary>iniの読み込み・保存をフロー化したオブジェクトを取得します。</summary>
    private IniFlow<ToolConsultingMakerInfo> Flow {
      get {
        // Rebuilt on every access; the registration order, with Approved second, is the order Read
        // and Write use.
        var flow = new IniFlow<ToolConsultingMakerInfo>(this);
        flow.Add(x => x.LoginId, "");
        flow.Add(x => x.Approved, false);
        flow.Add(x => x.UserName, "");
        flow.Add(x => x.MailAddress, "");
        flow.Add(x => x.Company, "");
        return flow;
      }
    }
    protected override bool ReadInner(IniBase ini) {
      return Flow.Read(ini);
    }
    protected override bool WriteInner(IniBase ini, bool all) {
      return Flow.Write(ini, all);
    }
    #endregion
    /// <summary>
    /// 無効な場合はエラーにします。
    /// </summary>
    public override void Validate() {
    }
    /// <summary>
    /// ログインIDが正しいかどうか
    /// </summary>
    public void ValidateLoginId() {

      // Runs Validate first, then reports resource message 1 when LoginId fails IsNotEmpty, a
      // different test from the IsNotWhiteSpace one that ToolConsultingCurrentInfo applies to its
      // theme.
      Validate();
      if (ValidLoginId.Not()) {
        PipeApp.ThrowException(ResStr(1));
      }

    }
    /// <summary>
    /// ログインIDが空でないか
    /// </summary>
    public bool ValidLoginId => LoginId.IsNotEmpty();
    private static string ResStr(int no) {
      // Message numbers are looked up in the "ToolConsultingInfo" resource section.
      return PipeApp.ResStr.Get("ToolConsultingInfo", no);
    }
  }
}
