/*
 * Holds one tool consulting request: nested tool and process settings, target programs, theme,
 * target value, attachments and an optional image, all persisted through one IniFlow. Validate
 * cascades to the nested configs and to each file, and ValidateTheme adds the theme and
 * target-value checks on top of it.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Mc;
using GalleVio;
using ShareLib;
using System.Collections.Generic;
using System.Drawing;

namespace Ralvero.VALVARIO.KMLib.ToolConsultings {
  /// <summary>
  /// 工具相談リクエスト（投稿内容）
  /// </summary>
  public class ToolConsultingCurrentInfo : ConfigBase {

    /// <summary>
    /// 工具情報
    /// </summary>
    public ToolConsultingToolInfo Tool { get; set; } = new();
    /// <summary>
    /// Process settings of the request, persisted under the "ProcessConfig" key and checked
    /// together with the rest by Validate.
    /// </summary>
    public ToolConsultingProcessConfigInfo ProcessConfig { get; set; } = new();
    /// <summary>
    /// 対象プログラム
    /// </summary>
    public List<PrgSpan> PrgSpans { get; set; } = new();
    /// <summary>
    /// テーマ名(親掲示板名)
    /// </summary>
    public string Theme { get; set; } = "";
    /// <summary>
    /// 目標値
    /// </summary>
    public string TargetValue { get; set; } = "";
    /// <summary>
    /// 添付ファイル
    /// </summary>
    public List<ToolConsultingFileInfo> Files { get; set; } = new();
    /// <summary>
    /// 通し図
    /// </summary>
    public Bitmap? PathImage { get; set; }

    #region Ini
    /// <summary>iniの読み込み・保存をフロー化したオブジェクトを取得します。</summary>
    private IniFlow<ToolConsultingCurrentInfo> Flow {
      get {
        // AddConfig and AddConfigList receive the objects the properties hold when Flow is built,
        // which happens on every read or write, so a replaced Tool or Files list is picked up by
        // the next call.
        var flow = new IniFlow<ToolConsultingCurrentInfo>(this);
        flow.AddConfig(Tool, "Tool");
        flow.AddConfig(ProcessConfig, "ProcessConfig");
        flow.AddConfigList(PrgSpans, "PrgSpans");
        flow.Add(x => x.PathImage, null);
        flow.AddCrypto(x => x.Theme, "");
        flow.AddCrypto(x => x.TargetValue, "");
        flow.AddConfigList(Files, "Files");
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
    /// 有効か確認
    /// </summary>
    public override void Validate() {

      Tool.Validate();
      ProcessConfig.Validate();
      this.Files.ForEach(x => x.Validate());
    }
    /// <summary>
    /// テーマと目標値が有効かどうか
    /// </summary>
    public void ValidateTheme() {

      // Runs the nested validation first, then checks the theme before the target value, using
      // resource messages 1 and 2 respectively.
      Validate();
      if (ValidTheme.Not()) {
        PipeApp.ThrowException(ResStr(1));
      }
      if (ValidTargetValue.Not()) {
        PipeApp.ThrowException(ResStr(2));
      }
    }
    /// <summary>
    /// テーマが空でないか
    /// </summary>
    public bool ValidTheme => Theme.IsNotWhiteSpace();
    /// <summary>
    /// 目標値が空でないか
    /// </summary>
    public bool ValidTargetValue => TargetValue.IsNotWhiteSpace();
    /// <summary>
    /// Messages come from the "ToolConsultingCurrentInfo" resource section by number.
    /// </summary>
    private static string ResStr(int no) {
      return PipeApp.ResStr.Get("ToolConsultingCurrentInfo", no);
    }
  }
}
