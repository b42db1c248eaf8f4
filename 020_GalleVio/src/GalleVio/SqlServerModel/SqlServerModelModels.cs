using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace GalleVio.SqlServerModel
{
    /// <summary>高速サンプリング設定</summary>
    [DataContract]
    public class HighSpeedSamplingSetting
    {
        [DataMember] public string Id { get; set; } = "";
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string SettingName { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainProgramName { get; set; } = "";
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
        [DataMember] public string WorkPartsNo { get; set; } = "";

        /// <summary>"品番 工程名 プログラム"</summary>
        public string ProcessDisplayStr() => string.Join(" ", new[] { PartsNum, ProcessName, MainProgramName });
    }

    /// <summary>操作マニュアル情報</summary>
    [DataContract]
    public class OperationManualInfo
    {
        [DataMember] public string Id { get; set; } = "";
        [DataMember] public string FileName { get; set; } = "";
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public string PartsNum { get; set; } = "";
        [DataMember] public string ProcessName { get; set; } = "";
        [DataMember] public string MainPrgNo { get; set; } = "";
        [DataMember] public int Length { get; set; }
    }

    /// <summary>設備の加工モデル</summary>
    [DataContract]
    public class McProcessModelInfo
    {
        [DataMember] public double Duration { get; set; }
        [DataMember] public int ExecOrder { get; set; }
        [DataMember] public string MainPrgNo { get; set; } = "";
        [DataMember] public int BlockNo { get; set; }
        [DataMember] public int PauseFactor { get; set; }
    }

    /// <summary>工具寿命</summary>
    [DataContract]
    public class ToolLife
    {
        [DataMember] public string McId { get; set; } = "";
        [DataMember] public int PathNo { get; set; }
        [DataMember] public double DisplayConfigLifeValue { get; set; }
    }
}
