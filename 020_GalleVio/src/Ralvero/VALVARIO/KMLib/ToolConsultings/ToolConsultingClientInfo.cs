/*
 * Holds the login ID, user name, mail address and approval flag of a tool consulting client, and
 * reads or writes them through an IniFlow that ReadInner and WriteInner share.
 */
using Ralvero;
using Ralvero.Common;
using Ralvero.Common.Data;
using GalleVio;
using LMLib;
using ShareLib;

namespace Ralvero.VALVARIO.KMLib.ToolConsultings {
  public class ToolConsultingClientInfo : ConfigBase {
    /// <summary>
    /// ログインID
    /// </summary>
    public string LoginId { get; set; } = "";
    /// <summary>
    /// ユーザー名
    /// </summary>
    public string UserName { get; set; } = "";
    /// <summary>
    /// メールアドレス
    /// </summary>
    public string MailAddress { get; set; } = "";
    /// <summary>
    /// 承認済み
    /// </summary>
    public bool Approved { get; set; } = false;

    #region Ini
    /// <summary>iniの読み込み・保存をフロー化したオブジェクトを取得します。</summary>
    private IniFlow<ToolConsultingClientInfo> Flow {
      get {
        // Flow is rebuilt on every access and bound to this instance; the entries are registered
        // in a fixed order with empty or false values passed as defaults, and Read and Write both
        // follow that order.
        var flow = new IniFlow<ToolConsultingClientInfo>(this);
        flow.Add(x => x.LoginId, "");
        flow.Add(x => x.Approved, false);
        flow.Add(x => x.UserName, "");
        flow.Add(x => x.MailAddress, "");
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
  }

}
