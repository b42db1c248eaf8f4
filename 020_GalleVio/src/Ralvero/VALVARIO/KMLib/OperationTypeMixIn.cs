/*
 * Extension and helper methods that classify OperationType values. They return fixed lists of
 * values for program execution, M-code operation, display order and the full set, and decide
 * whether a value applies to a given MachineMajorType. They also map each value to a chart colour
 * and resolve its key and display name from the Info table. GetAll is the common source: the
 * MachineMajorType overloads take its list and keep only values that pass Support, and
 * GetAllOrderByOperationDisplay appends whatever GetAll returns beyond its own fixed order. Every
 * list-returning member builds a new collection per call, so callers may change the result freely.
 */
using Ralvero;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Pt;
using GalleVio;
using ShareLib;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;

#nullable enable

namespace Ralvero.VALVARIO.KMLib {
  public static class OperationTypeMixIn {
    /// <summary>
    /// Per-value lookup for OperationType, built once from Program.ResStr under the name
    /// "OperationType"; both Key and Name read from it on every call.
    /// </summary>
    static EnumInfo<OperationType> Info { get; } = new(Program.ResStr, "OperationType");
    /// <summary>
    /// 実行状態
    /// </summary>
    public static List<OperationType> PrgExecTypes => new() {
      OperationType.Cut,
      OperationType.FastFeed,
      OperationType.Other,
      OperationType.Pause,
      OperationType.ExternalCut,
      OperationType.Weld,
      OperationType.Move,
      OperationType.Wait,
      OperationType.Cleaner,
      OperationType.WireCut,
      OperationType.ChipChange,
      OperationType.Retry,
      OperationType.Search,
      OperationType.Teaching,
      OperationType.PlanStop,
      OperationType.ErrorStop,
      OperationType.WarmUp,
      OperationType.Gouging,
      OperationType.Grinder,
      OperationType.Chisel,
      OperationType.Air,
      OperationType.Positioning,
      OperationType.MoveAndWait,
      OperationType.RingSensor,
      OperationType.PowerMeas,
      OperationType.NetWork,
      OperationType.AncillaryWork,
      OperationType.StagnationInWork,
      OperationType.RobotArmWork,
      OperationType.MoveToStation,
      OperationType.RobotCharge,
    };
    /// <summary>
    /// Returns None plus Cut, FastFeed, Other and Pause as a new list per call; unlike
    /// PrgExecTypes, None is included here.
    /// </summary>
    public static List<OperationType> GetAllForMCodeOperation() {
      return new() {
        OperationType.None,
        OperationType.Cut,
        OperationType.FastFeed,
        OperationType.Other,
        OperationType.Pause,
      };
    }
    /// <summary>
    /// True for exactly the three values that Support accepts only when the major type is
    /// IsTransferRobotsArm; every other value, Pause included, gives false.
    /// </summary>
    public static bool IsTransferRobotType(this OperationType type) {
      return type.EqualsAny(
        OperationType.RobotArmWork,
        OperationType.MoveToStation,
        OperationType.RobotCharge
      );
    }
    /// <summary>
    /// 稼働状態を全て取得します。
    /// </summary>
    public static List<OperationType> GetAll(bool ignoreNone = false, bool IgnoreBreakTime = true) {
      // Builds the full set in a fixed order that callers see as is; with the defaults the result
      // has 36 entries, None first and ExternalCut last, and BreakTime is left out because
      // IgnoreBreakTime defaults to true.
      var result = new List<OperationType>();
      // ignoreNone true drops the leading None, e.g. GetAll(true) gives 35 entries starting with
      // Cut.
      if (ignoreNone.Not()) {
        result.Add(OperationType.None);
      }
      result.Add(OperationType.Cut);
      result.Add(OperationType.FastFeed);
      result.Add(OperationType.Other);
      result.Add(OperationType.WarmUp);
      result.Add(OperationType.Weld);
      result.Add(OperationType.Search);
      result.Add(OperationType.Move);
      result.Add(OperationType.WireCut);
      result.Add(OperationType.Cleaner);
      result.Add(OperationType.ChipChange);
      result.Add(OperationType.RingSensor);
      result.Add(OperationType.PowerMeas);
      result.Add(OperationType.Wait);
      result.Add(OperationType.Retry);
      result.Add(OperationType.Teaching);
      result.Add(OperationType.PlanStop);
      result.Add(OperationType.Gouging);
      result.Add(OperationType.Grinder);
      result.Add(OperationType.Chisel);
      result.Add(OperationType.Air);
      result.Add(OperationType.Positioning);
      result.Add(OperationType.MoveAndWait);
      result.Add(OperationType.NetWork);
      result.Add(OperationType.AncillaryWork);
      result.Add(OperationType.RobotArmWork);
      result.Add(OperationType.MoveToStation);
      result.Add(OperationType.RobotCharge);
      result.Add(OperationType.Pause);
      result.Add(OperationType.StagnationInWork);
      result.Add(OperationType.ErrorStop);
      result.Add(OperationType.Stop);
      result.Add(OperationType.Stagnation);
      result.Add(OperationType.McPowerOff);
      result.Add(OperationType.PcPowerOff);
      // BreakTime is only added when IgnoreBreakTime is false, and then it sits just before
      // ExternalCut, so GetAll(false, false) returns all 37 values.
      if (IgnoreBreakTime.Not()) {
        result.Add(OperationType.BreakTime);
      }
      result.Add(OperationType.ExternalCut);

      return result;
    }
    /// <summary>
    /// 稼働状態を全て取得します。
    /// </summary>
    /// <param name="majorType">機種大分類区分。</param>
    public static List<OperationType> GetAll(MachineMajorType majorType, bool ignoreNone = false, bool IgnoreBreakTime = true) {
      // Wraps the major type as a nullable so it reaches the filtering overload with a value,
      // which means the list is always narrowed by Support.
      return GetAll(majorType.ToNullable(), ignoreNone, IgnoreBreakTime);
    }
    /// <summary>
    /// 稼働状態を全て取得します。
    /// </summary>
    /// <param name="majorType">機種大分類区分。</param>
    public static List<OperationType> GetAll(MachineMajorType? majorType, bool ignoreNone = false, bool IgnoreBreakTime = true) {
      // The unfiltered list is built first, so ignoreNone and IgnoreBreakTime apply before support
      // filtering and the GetAll order is kept.
      var result = GetAll(ignoreNone, IgnoreBreakTime);
      //引数が指定されている場合は、サポート機種分類で絞込。
      if (majorType.HasValue) {
        // Where keeps the GetAll order; a null majorType skips this step and returns every value
        // GetAll gave.
        result = result.Where(x => x.Support(majorType.Value)).ToList();
      }
      return result;
    }
    /// <summary>
    /// Decides per value whether the OperationType applies to the major type: None, McPowerOff,
    /// PcPowerOff, BreakTime and ExternalCut apply to every type, values not named in the switch
    /// give false, and the rest depend on the major type's group checks.
    /// </summary>
    public static bool Support(this OperationType type, MachineMajorType majorType) {
      switch (type) {
        case OperationType.None:
        case OperationType.McPowerOff:
        case OperationType.PcPowerOff:
        case OperationType.BreakTime:
        case OperationType.ExternalCut:
          return true;
        case OperationType.Stop:
        case OperationType.Stagnation:
          // Stop and Stagnation are exclusive per major type: only the one that StopOperationType
          // returns for it is supported, so a filtered GetAll list holds at most one of them.
          return type == majorType.StopOperationType();
        case OperationType.Cut:
        case OperationType.FastFeed:
        case OperationType.Other:
        case OperationType.WarmUp:
          return majorType.IsMcGroup();
        case OperationType.Weld:
          return majorType.IsWelderGroup();
        case OperationType.Move:
          return majorType.IsWelderRobot() || majorType.IsHandlingRobot();
        case OperationType.Wait:
        case OperationType.Search:
          return majorType.IsWelderRobot();
        case OperationType.Teaching:
          return majorType.IsWelderRobot() || majorType.IsHandlingRobot();
        case OperationType.PlanStop:
          return majorType.IsWelderRobot();
        case OperationType.ErrorStop:
          return majorType.IsWelderRobot() || majorType.IsEnOcean() || majorType.IsSignalTower();
        case OperationType.Cleaner:
        case OperationType.WireCut:
        case OperationType.ChipChange:
        case OperationType.Retry:
          return majorType.IsArcWelder();
        case OperationType.RingSensor:
        case OperationType.PowerMeas:
          return majorType.IsLaserWelder();
        case OperationType.Gouging:
        case OperationType.Grinder:
        case OperationType.Chisel:
        case OperationType.Air:
        case OperationType.Positioning:
        case OperationType.MoveAndWait:
          return majorType.IsIotPositioner();
        case OperationType.Pause:
          // Pause is accepted for three separate groups, e.g. a major type for which only
          // IsIotPositioner is true gets Pause together with Gouging through MoveAndWait.
          return majorType.IsMcGroup() || majorType.IsIotPositioner() || majorType.IsTransferRobotsArm();
        case OperationType.NetWork:
          return majorType.IsCsvGroup() || majorType.IsEnOcean() || majorType.IsCamera()
            || majorType.IsUnconnect() || majorType.IsHumanDetect() || majorType.IsHandlingRobot()
            || majorType.IsRemote() || majorType.IsObjectDetection();
        case OperationType.StagnationInWork:
          return majorType.IsCsvGroup() || majorType.IsEnOcean() || majorType.IsUnconnect() || majorType.IsHandlingRobot();
        case OperationType.AncillaryWork:
          return majorType.IsCsvGroup();
        case OperationType.RobotArmWork:
        case OperationType.MoveToStation:
        case OperationType.RobotCharge:
          return majorType.IsTransferRobotsArm();
        default:
          return false;
      }
    }
    /// <summary>
    /// Returns a fixed chart colour per value; several values share one colour, e.g. Cut, Weld,
    /// NetWork and RobotArmWork all return RGB 0, 208, 94, so a chart cannot tell them apart by
    /// colour alone.
    /// </summary>
    public static Color GraphColor(this OperationType type) {
      switch (type) {
        case OperationType.None:
          return Color.White;
        case OperationType.Cut:
        case OperationType.Weld:
        case OperationType.NetWork:
        case OperationType.RobotArmWork:
          return Color.FromArgb(0, 208, 94);

        case OperationType.Search:
        case OperationType.Gouging:
        case OperationType.Grinder:
        case OperationType.Chisel:
        case OperationType.Air:
          return Color.FromArgb(134, 252, 54);

        case OperationType.FastFeed:
        case OperationType.Move:
        case OperationType.Positioning:
        case OperationType.AncillaryWork:
        case OperationType.MoveToStation:
          return Color.FromArgb(113, 255, 177);

        case OperationType.Other:
        case OperationType.Cleaner:
        case OperationType.WireCut:
        case OperationType.ChipChange:
        case OperationType.MoveAndWait:
        case OperationType.RingSensor:
        case OperationType.PowerMeas:
        case OperationType.RobotCharge:
          return Color.FromArgb(255, 255, 0);

        case OperationType.Wait:
          return Color.FromArgb(191, 143, 0);

        case OperationType.Retry:
          return Color.FromArgb(128, 96, 0);

        case OperationType.Teaching:
        case OperationType.WarmUp:
          return Color.FromArgb(255, 120, 0);

        case OperationType.Pause:
        case OperationType.PlanStop:
        case OperationType.StagnationInWork:
          return Color.FromArgb(255, 179, 179);

        case OperationType.ErrorStop:
          return Color.FromArgb(238, 130, 238);

        case OperationType.Stop:
        case OperationType.Stagnation:
          return Color.FromArgb(255, 45, 45);

        case OperationType.McPowerOff:
          return Color.LightGray;
        case OperationType.PcPowerOff:
          return Color.Gray;
        case OperationType.BreakTime:
          return Color.FromArgb(142, 184, 252);

        case OperationType.ExternalCut:
          return Color.CadetBlue;

        // Any value not named above comes out White, the same as None.
        default:
          return Color.White;
      }
    }
    /// <summary>
    /// 並び順を表示順にして、全作業区分を取得
    /// </summary>
    /// <returns>並び順を表示順にして、全作業区分。</returns>
    public static List<OperationType> GetAllOrderByOperationDisplay() {
      // Fixed display order; values that share a GraphColor mostly sit together, e.g. FastFeed,
      // Move, Positioning, AncillaryWork and MoveToStation.
      var opsForSort = new List<OperationType>() {
        OperationType.None,
        // 加工
        OperationType.Cut,
        // ワーク溶接
        // 外部通信
        OperationType.Weld,
        OperationType.NetWork,
        OperationType.RobotArmWork,

        // サーチ
        // ガウジング作業
        OperationType.Search,
        OperationType.Gouging,
        OperationType.Grinder,
        OperationType.Chisel,
        OperationType.Air,

        // 空送り
        // 移動
        // 位置決め
        // 付帯作業
        OperationType.FastFeed,
        OperationType.Move,
        OperationType.Positioning,
        OperationType.AncillaryWork,
        OperationType.MoveToStation,

        // その他
        // ワイヤカット
        // 移動ポーズ
        // クリーナ
        // チップ交換
        OperationType.Other,
        OperationType.WireCut,
        OperationType.MoveAndWait,
        OperationType.Cleaner,
        OperationType.ChipChange,
        OperationType.RingSensor,
        OperationType.PowerMeas,
        OperationType.RobotCharge,

        // ウエイト時間
        // リトライ
        // 空焚き
        OperationType.Wait,
        OperationType.Retry,
        OperationType.WarmUp,
        
        // ティーチング
        // 計画停止
        // 停滞(作業中)
        // エラー停止
        // 停滞
        OperationType.Teaching,
        OperationType.Pause,
        OperationType.PlanStop,
        OperationType.StagnationInWork,
        OperationType.ErrorStop,
        OperationType.Stop,
        OperationType.Stagnation,
        
        // MC電源OFF
        OperationType.McPowerOff,
        // PC電源OFF
        OperationType.PcPowerOff,
        OperationType.BreakTime,
        OperationType.ExternalCut,      
      };

      // Appends, in GetAll order, any value from the full list (None and BreakTime included) that
      // the fixed order does not name; with the lists as they stand every GetAll value is already
      // named, so nothing is appended, and a value added only to GetAll would land at the end.
      var list = GetAll(false,false).Except(opsForSort).ToList();
      list.Any();
      opsForSort.AddRange(list);
      return opsForSort;
    }
    /// <summary>
    /// True for anything in PrgExecTypes with ExternalCut kept, or for Stop and Stagnation; None,
    /// BreakTime, McPowerOff and PcPowerOff give false.
    /// </summary>
    public static bool IsMachinePowerOn(this OperationType type) {
      return type.IsPrgExec(false) || type.IsStop();
    }
    /// <summary>
    /// Narrower than IsPrgExec: pause-like values, WarmUp, Teaching, ExternalCut and the three
    /// transfer-robot values give false here even though PrgExecTypes holds them.
    /// </summary>
    public static bool IsOperation(this OperationType type) {
      return type.EqualsAny(
         OperationType.Cut,
         OperationType.FastFeed,
         OperationType.Other,
         OperationType.Weld,
         OperationType.Move,
         OperationType.Wait,
         OperationType.Cleaner,
         OperationType.WireCut,
         OperationType.ChipChange,
         OperationType.Retry,
         OperationType.Search,
         OperationType.Gouging,
         OperationType.Grinder,
         OperationType.Chisel,
         OperationType.Air,
         OperationType.Positioning,
         OperationType.MoveAndWait,
         OperationType.RingSensor,
         OperationType.PowerMeas,
         OperationType.NetWork,
         OperationType.AncillaryWork
         );
    }
    public static bool IsPrgExec(this OperationType type, bool removeExtCut = true) {
      // PrgExecTypes returns a new 31-entry list on each access, so removing ExternalCut changes
      // only this local copy; by default ExternalCut therefore counts as not executing, and
      // IsMachinePowerOn passes false to keep it.
      var list = new List<OperationType>(PrgExecTypes);
      if (removeExtCut) {
        list.Remove(OperationType.ExternalCut);
      }
      return list.Contains(type);
    }
    /// <summary>
    /// These are the values that Support ties to IsMcGroup, without WarmUp.
    /// </summary>
    public static bool IsMcActive(this OperationType type) {
      return type.EqualsAny(
          OperationType.Cut,
          OperationType.FastFeed,
          OperationType.Other
          );
    }
    public static bool IsRealWork(this OperationType type) {
      return RealWorks().Contains(type);
    }
    /// <summary>
    /// Returns a new array on every call, so IsRealWork rebuilds it on each check; only Cut, Weld
    /// and NetWork count.
    /// </summary>
    public static OperationType[] RealWorks() {
      return new[] {
        OperationType.Cut,
        OperationType.Weld,
        OperationType.NetWork
      };
    }
    /// <summary>
    /// Returns the Name of the Info entry, whereas Name below reads that entry's "Name" field, so
    /// the two strings can differ.
    /// </summary>
    public static string Key(this OperationType type) {
      return Info[type].Name;
    }
    public static string Name(this OperationType type) {
      return Info[type].GetValue<string>("Name");
    }
    public static bool IsWeld(this OperationType type) {
      return type == OperationType.Weld;
    }
    /// <summary>
    /// True only for Move when speed is the negation of no, e.g. no 3 with speed -3 gives true,
    /// while speed 3 or a Weld type gives false.
    /// </summary>
    public static bool IsAirCutF(this OperationType type, int speed, int no) {
      //str,end以外は、マイナス。
      return type == OperationType.Move && speed == (-no);
    }
    /// <summary>ポーズかどうかを計算します。</summary>
    /// <param name="type">判定する種類。</param>
    /// <returns>ポーズの種類なら true。それ以外は false。</returns>
    public static bool IsPause(this OperationType type) {
      // Teaching counts as a pause here, while Stop and Stagnation do not; IsStop covers those
      // two.
      return type.EqualsAny(
        OperationType.Pause,
        OperationType.ErrorStop,
        OperationType.PlanStop,
        OperationType.Teaching,
        OperationType.StagnationInWork
      );
    }
    public static bool IsStop(this OperationType type) {
      return type.EqualsAny(OperationType.Stop, OperationType.Stagnation);
    }
    public static string GetReasonComment(this OperationType type) {
      // Wraps the enum's ToString text in percent signs, e.g. Cut gives "%Cut%".
      return string.Format("%{0}%", type);
    }

  }

}
