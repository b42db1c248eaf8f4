/*
 * Describes one attachment of a tool consulting request by file name and an ID, and reads or
 * writes both through an IniFlow.
 */
using Ralvero.Common.Data;
using System;
using System.IO;

namespace Ralvero.VALVARIO.KMLib.ToolConsultings {
  /// <summary>
  /// 工具相談の添付ファイル情報
  /// </summary>
  public class ToolConsultingFileInfo : ConfigBase {
    /// <summary>
    /// ファイル名
    /// </summary>
    public string Name { get; set; } = "";
    /// <summary>
    /// ID
    /// </summary>
    public Guid Id { get; set; } = Guid.Empty;
    /// <summary>
    /// Leaves Name empty and Id as Guid.Empty, the same values the Flow uses as defaults.
    /// </summary>
    public ToolConsultingFileInfo() {
    }
    /// <summary>
    /// ファイル情報から
    /// </summary>
    public ToolConsultingFileInfo(FileInfo file) {
      // Only the file name is kept, not its directory, and each call gets a new GUID, so two infos
      // built from the same file have different IDs.
      this.Name = file.Name;
      this.Id = Guid.NewGuid();
    }
    #region Ini
    /// <summary>iniの読み込み・保存をフロー化したオブジェクトを取得します。</summary>
    private IniFlow<ToolConsultingFileInfo> Flow {
      get {
        var flow = new IniFlow<ToolConsultingFileInfo>(this);
        flow.Add(x => x.Name, "");
        flow.Add(x => x.Id, Guid.Empty);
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
    /// この情報が有効かどうかをチェックします。
    /// </summary>
    public override void Validate() {
    }
  }

}
