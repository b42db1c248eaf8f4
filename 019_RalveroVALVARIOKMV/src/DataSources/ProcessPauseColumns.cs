/*
 * Column row for one process pause record, shown in a grid and a graph. GridDisplay sets each
 * column's header resource, position, visibility, sorting and format, and GraphDisplay sets how
 * the column may be used on a graph. Values such as RunState, CuttingRoughness, TorquePresence,
 * SystemNo and ProcessEndType have a visible string twin computed on every get from lookup tables
 * in CommonColumns or from pause reasons. Rows are produced by
 * DataSources.CommonColumns.ToColumns, which the plugin IProcessPause extension calls. Only
 * PauseFactorStr relies on this class's own pause-reason matching in GetPauseFactorStr.
 */
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using static Ralvero.VALVARIO.KMV.Program;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.AzureDb.Plugin;
using GalleVio.KaizenApps;
using GalleVio.KomMics;
using System;
using System.Data;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.DataSources {
/// <summary>工程停止の列情報</summary>
public class ProcessPauseColumns : ColumnsBase {
    
    #region 表示する列

    /// <summary>開始日時</summary>
    [GridDisplay  (IsDetail = false, Resource = 1, ColumnOrder = 1, IsDisplay = true, IsSortEnable = true, 
        Format = "yy/MM/dd HH:mm:ss")]
    [GraphDisplay (IsLineX = true)]
    public DateTime StartDate { get; set; }
    /// <summary>終了日時</summary>
    [GridDisplay  (IsDetail = false, Resource = 2, ColumnOrder = 2, IsDisplay = true, IsSortEnable = true, 
        Format = "yy/MM/dd HH:mm:ss")]
    [GraphDisplay (IsLineX = true)]
    public DateTime EndDate { get; set; }
    
    /// <summary>
    /// Raw pause factor text, hidden but sortable; it shares header resource 3 with PauseFactorStr,
    /// which is the column users see.
    /// </summary>
    [GridDisplay  (IsDetail = false, Resource = 3, ColumnOrder = 3, IsDisplay = false, IsSortEnable = true)]
    public string PauseFactor { get; set; }
    
    /// <summary>
    /// Splits the raw text on '|' and names each part through GetPauseFactorStr, then joins the
    /// names with ','; text with two parts such as "p|q" gives two names separated by one comma.
    /// Being computed, it cannot be sorted.
    /// </summary>
    [GridDisplay  (IsDetail = false, Resource = 3, ColumnOrder = 4, IsDisplay = true,  IsSortEnable = false)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string PauseFactorStr { get { return PauseFactor.Split("|".ToCharArray()).Select(x => GetPauseFactorStr(x)).JoinStr(","); } }

    /// <summary>工程停止時間</summary>
    [GridDisplay  (IsDetail = false, Resource = 4, ColumnOrder = 5, IsDisplay = true, IsSortEnable = true, Format = "0.000")]
    [GraphDisplay (IsPointX = true, IsPointY = true,
                   IsLineX = true, IsLineY = true, 
                   IsCircleAggregate = true)]
    public double PauseTime { get; set; }
    
    /// <summary>材料</summary>
    [GridDisplay  (IsDetail = false, Resource = 5, ColumnOrder = 6, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string Material { get; set; }
    
    /// <summary>HT記号</summary>
    [GridDisplay  (IsDetail = false, Resource = 6, ColumnOrder = 7, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string HeatTreatmentSymbol { get; set; }
    
    /// <summary>ワーク名</summary>
    [GridDisplay  (IsDetail = false, Resource = 7, ColumnOrder = 8, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string WorkPartsName { get; set; }
    
    /// <summary>ワーク番号</summary>
    [GridDisplay  (IsDetail = false, Resource = 8, ColumnOrder = 9, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string WorkPartsNo { get; set; }    
    
    /// <summary>ワークID</summary>
    [GridDisplay  (IsDetail = false, Resource = 9, ColumnOrder = 10, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string WorkId { get; set; }
    
    /// <summary>工程名</summary>
    [GridDisplay  (IsDetail = false, Resource = 40, ColumnOrder = 11, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string ProcessName { get; set; }
    
    /// <summary>
    /// Raw run state, hidden but sortable; null is kept so a missing state stays distinct from a
    /// state value.
    /// </summary>
    [GridDisplay  (IsDetail = false, Resource = 10, ColumnOrder = 12, IsDisplay = false, IsSortEnable = true)]
    public int?RunState { get; set; }
    
    /// <summary>
    /// Visible form of RunState, rebuilt on each read through GetHistoryStr and sharing header
    /// resource 10.
    /// </summary>
    [GridDisplay  (IsDetail = false, Resource = 10, ColumnOrder = 13, IsDisplay = true, IsSortEnable = false)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string RunStateStr { get { return RunState.GetHistoryStr(); } }

    /// <summary>Mainプログラム番号</summary>
    [GridDisplay  (IsDetail = false, Resource = 11, ColumnOrder = 14, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string MainPrgNo { get; set; }
    
    /// <summary>Nowプログラム番号</summary>
    [GridDisplay  (IsDetail = false, Resource = 12, ColumnOrder = 15, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string NowPrgNo { get; set; }
    
    /// <summary>Nowプログラム更新日時</summary>
    [GridDisplay  (IsDetail = false, Resource = 13, ColumnOrder = 16, IsDisplay = true, IsSortEnable = true,
        Format = "yy/MM/dd HH:mm:ss")]
    [GraphDisplay (IsLineX = true)]
    public DateTime? NowPrgUpdateDate { get; set; }

    /// <summary>現在メインオーバライド</summary>
    [GridDisplay  (IsDetail = false, Resource = 14, ColumnOrder = 17,IsDisplay = true, IsSortEnable = true, 
         Format = "0.000")]
    [GraphDisplay (IsPointX = true, IsPointY = true,
                   IsLineX = true, IsLineY = true, 
                   IsCircleGroup = true, IsCircleAggregate = true)]
    public double? CurrentMainAxisOverride { get; set; }
    
    /// <summary>現在オーバリ速度</summary>
    [GridDisplay  (IsDetail = false, Resource = 15, ColumnOrder = 18, IsDisplay = true, IsSortEnable = true, 
         Format = "0.000")]
    [GraphDisplay (IsPointX = true, IsPointY = true,
                   IsLineX = true, IsLineY = true, 
                   IsCircleGroup = true, IsCircleAggregate = true)]
    public double? CurrentFeedOverrideRate { get; set; }
    
    /// <summary>プログラム段番号</summary>
    [GridDisplay  (IsDetail = false, Resource = 16, ColumnOrder = 19, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public int? PrgRow { get; set; }
    
    /// <summary>コメント表示順</summary>
    [GridDisplay  (IsDetail = false, Resource = 17, ColumnOrder = 20, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string SeqNo { get; set; }
    
    /// <summary>工具No</summary>
    [GridDisplay  (IsDetail = false, Resource = 18, ColumnOrder = 21, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public int? ToolNo { get; set; }
    
    /// <summary>切削形態(raw)</summary>
    [GridDisplay  (IsDetail = false, Resource = 19, ColumnOrder = 22, IsDisplay = false, IsSortEnable = true)]
    public int? CuttingRoughness { get; set; }

    /// <summary>切削形態</summary>
    [GridDisplay  (IsDetail = false, Resource = 19, ColumnOrder = 23, IsDisplay = true, IsSortEnable = false)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string CuttingRoughnessStr { get { return CuttingRoughness.To<string>(CommonColumns.CuttingRoughnessStrings); } }
    
    /// <summary>工具径(batch)</summary>
    [GridDisplay  (IsDetail = false, Resource = 20, ColumnOrder = 24, IsDisplay = true, IsSortEnable = true, Format = "0.000")]
    [GraphDisplay (IsPointX = true, IsPointY = true, 
                   IsLineX = true, IsLineY = true,
                   IsCircleGroup = true, IsCircleAggregate = true)]
    public double? ToolDiameter { get; set; } 

    /// <summary>工具名（batch)</summary>
    [GridDisplay  (IsDetail = false, Resource = 21, ColumnOrder = 25, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string ToolName { get; set; }

    /// <summary>コーナ数（batch)</summary>
    [GridDisplay  (IsDetail = false, Resource = 22, ColumnOrder = 26, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsPointX = true, IsPointY = true, 
                   IsLineX = true, IsLineY = true,
                   IsCircleGroup = true, IsCircleAggregate = true)]
    public int? CutterCount { get; set; }

    /// <summary>工具の長さ（batch)</summary>
    [GridDisplay  (IsDetail = false, Resource = 23, ColumnOrder = 27, IsDisplay = true, IsSortEnable = true, Format = "0.000")]
    [GraphDisplay (IsPointX = true, IsPointY = true, 
                   IsLineX = true, IsLineY = true,
                   IsCircleGroup = true, IsCircleAggregate = true)]
    public double? ToolLength { get; set; }
                   
    /// <summary>作業者名（batch)</summary>
    [GridDisplay  (IsDetail = false, Resource = 24, ColumnOrder = 28, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string WorkerName { get; set; }

    /// <summary>機械ID</summary>
    [GridDisplay  (IsDetail = true, Resource = 25, ColumnOrder = 29, IsDisplay = true, IsSortEnable = true)]
    public string McId { get; set; }
    
    /// <summary>国名</summary>
    [GridDisplay  (IsDetail = false, Resource = 26, ColumnOrder = 30, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string Country { get; set; }
    
    /// <summary>会社名</summary>
    [GridDisplay  (IsDetail = false, Resource = 27, ColumnOrder = 31, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string Company { get; set; }
    
    /// <summary>工場名</summary>
    [GridDisplay  (IsDetail = false, Resource = 28, ColumnOrder = 32, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string Factory { get; set; }
    
    /// <summary>建屋名</summary>
    [GridDisplay  (IsDetail = false, Resource = 29, ColumnOrder = 33, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string Building { get; set; }
    
    /// <summary>ライン名</summary>
    [GridDisplay  (IsDetail = false, Resource = 30, ColumnOrder = 34, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string LineName { get; set; }
    
    /// <summary>設備名</summary>
    [GridDisplay  (IsDetail = false, Resource = 31, ColumnOrder = 35, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true, IsLabel = true)]
    public string EquipmentName { get; set; }

    /// <summary>システム番号(raw)</summary>
    [GridDisplay  (IsDetail = false, Resource = 44, ColumnOrder = 35, IsDisplay = false, IsSortEnable = true)]
    public int SystemNo{get;set;}

    /// <summary>システム番号</summary>
    [GridDisplay  (IsDetail = false, Resource = 45, ColumnOrder = 35, IsDisplay = true, IsSortEnable = false)]
    public string SystemNoStr { get { return SystemNo >= 0 ? SystemNo.ToString() : ""; } }

    /// <summary>設備種</summary>
    [GridDisplay  (IsDetail = false, Resource = 32, ColumnOrder = 36, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string EquipmentType { get; set; }
    
    /// <summary>機械種</summary>
    [GridDisplay  (IsDetail = false, Resource = 33, ColumnOrder = 37, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string MachineType { get; set; }
    
    /// <summary>IPアドレス</summary>
    [GridDisplay  (IsDetail = false, Resource = 34, ColumnOrder = 38, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string IpAddress { get; set; }
    
    /// <summary>無線IPアドレス</summary>
    [GridDisplay  (IsDetail = false, Resource = 35, ColumnOrder = 39, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string WirelessIpAddress { get; set; }
    
    /// <summary>ロガーバージョン</summary>
    [GridDisplay  (IsDetail = false, Resource = 36, ColumnOrder = 40, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string LoggerVersion { get; set; }
    
    /// <summary>PC名</summary>
    [GridDisplay  (IsDetail = false, Resource = 37, ColumnOrder = 41, IsDisplay = true, IsSortEnable = true)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string PcName { get; set; }
    
    /// <summary>計測器接続状態(raw)</summary>
    [GridDisplay  (IsDetail = false, Resource = 38, ColumnOrder = 42, IsDisplay = false, IsSortEnable = true)]
    public bool TorquePresence { get; set; }

    /// <summary>計測器接続状態</summary>
    [GridDisplay  (IsDetail = false, Resource = 38, ColumnOrder = 43, IsDisplay = true, IsSortEnable = false)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string TorquePresenceStr { get { return CommonColumns.ToTF(TorquePresence); } }
    
    /// <summary>工程終了区分(raw)</summary>
    [GridDisplay  (IsDetail = false, Resource = 39, ColumnOrder = 44, IsDisplay = false, IsSortEnable = true)]
    public int ProcessEndType { get; set; }

    /// <summary>工程終了区分</summary>
    [GridDisplay  (IsDetail = false, Resource = 39, ColumnOrder = 45, IsDisplay = true, IsSortEnable = false)]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public string ProcessEndTypeStr { get { return ProcessEndType.To<string>(CommonColumns.CutEndTypeStrings); } }

    /// <summary>停止Mコード</summary>
    [GridDisplay  (IsDetail = false, Resource = 41, ColumnOrder = 4, IsDisplay = true, IsSortEnable = false)]
    [GraphDisplay (IsLineX = false, IsCircleGroup = false)]
    public string StopMCode { get; set; }
    
    /// <summary>待機稼働損失率</summary>
    [GridDisplay  (IsDetail = true, Resource = 42, ColumnOrder = 46, IsDisplay = true, IsSortEnable = true, Format = "0.000")]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public double WorkerLinkOperationalLoss { get; set; }

    /// <summary>被稼働時間</summary>
    [GridDisplay  (IsDetail = true, Resource = 43, ColumnOrder = 47, IsDisplay = true, IsSortEnable = true, Format = "0.000")]
    [GraphDisplay (IsLineX = true, IsCircleGroup = true)]
    public double WorkerLinkWorkingTime { get; set; }
    
    #endregion

    /// <summary>
    /// Ignores graphItemInfo and returns null for every graph item; this class supplies no value of
    /// its own here.
    /// </summary>
    public override object BeforeGetGraphValue(GraphItemInfo graphItemInfo)
    {
        return null;
    }
    
    /// <summary>
    /// Maps one '|'-separated part of PauseFactor to a display name. A part containing any comment
    /// text of a pause reason yields that reason's name; a part of the form "a:b" in which some
    /// piece maps to UserDefined yields b; otherwise it yields the name of PauseReasons.None.
    /// </summary>
    private string GetPauseFactorStr(string comment)
    {
        // Reasons are tried in the order GetAllwithoutNone returns them, so when a part contains
        // comments of two reasons, the earlier one wins.
        foreach (var pauseReason in PauseReasonsMixin.GetAllwithoutNone()) {
            // A substring test, not equality: the part only needs to contain one of the reason's
            // comment strings somewhere.
            if (pauseReason.Comments().Any(comment.Contains)) {
                return pauseReason.Name();
            }
            // This split does not depend on pauseReason, so once the first reason fails to match,
            // a user-defined part returns below before later reasons are tried.
            string[] strs = comment.Split(":".ToCharArray());
            // A part without ':' gives one piece and skips the user-defined test.
            if(2 <= strs.Length) {
                // Every piece is checked, so the UserDefined marker may sit before or after the
                // ':'.
                if(strs.Select(x=>PauseReasonsMixin.FromComment(x)).Any(x=>x == PauseReasons.UserDefined)) {
                    // The second piece is returned whichever piece matched, so "a:b:c" with a
                    // UserDefined piece gives b and drops c.
                    return strs[1];//その他のコメントを表示する
                }
            }
        }
        // Reached when no reason matched and no user-defined form was found, including when the
        // reason list is empty.
        return PauseReasons.None.Name();
    }

}

}
