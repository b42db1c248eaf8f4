/*
 * Defines the machine categories and, as extension methods, maps each one to the features and
 * wording that depend on it. The group checks are the base: IsMcGroup covers only Mc,
 * IsWelderGroup covers arc, laser and robot welders, and IsNoLogger covers Csv, EnOcean,
 * SignalTower, Camera and Unconnect. The support flags, stop state, words and defaults are each
 * derived from these, so changing a group changes every answer built on it. Enum values run from 0
 * for Mc upward in declaration order, so inserting a member renumbers every member after it.
 */
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Enums;

namespace GalleVio
{
    /// <summary>設備の大分類</summary>
    public enum MachineMajorType
    {
        /// <summary>工作機械</summary>
        Mc = 0,
        /// <summary>アーク溶接機</summary>
        Welder,
        /// <summary>レーザー溶接機</summary>
        LaserWelder,
        /// <summary>溶接ロボット</summary>
        WelderRobot,
        /// <summary>ハンドリングロボット</summary>
        HandlingRobot,
        /// <summary>IoTポジショナー</summary>
        IotPositioner,
        /// <summary>搬送ロボットのアーム</summary>
        TransferRobotsArm,
        /// <summary>CSV取込</summary>
        Csv,
        /// <summary>EnOceanセンサー</summary>
        EnOcean,
        /// <summary>信号灯</summary>
        SignalTower,
        /// <summary>カメラ</summary>
        Camera,
        /// <summary>人検知</summary>
        HumanDetect,
        /// <summary>リモート</summary>
        Remote,
        /// <summary>物体検知</summary>
        ObjectDetection,
        /// <summary>未接続</summary>
        Unconnect,
    }

    public static class MachineMajorTypeMixIn
    {
        public static bool IsMc(this MachineMajorType type) => type == MachineMajorType.Mc;
        /// <summary>
        /// Matches only Mc, the same as IsMc. However, ToolSupport, StopOperationType,
        /// ProcessSupplementSupport, ResultSupport, DataSaveSpan and DefaultCutResultTrendType all
        /// go through this group check, so widening it changes every one of them.
        /// </summary>
        public static bool IsMcGroup(this MachineMajorType type) => type == MachineMajorType.Mc;
        /// <summary>
        /// Matches only Welder. IsWelderGroup also takes LaserWelder and WelderRobot, so a laser
        /// welder gets Job/Step wording and Stop as its stop state but, unlike Welder, no program
        /// evaluation.
        /// </summary>
        public static bool IsArcWelder(this MachineMajorType type) => type == MachineMajorType.Welder;
        public static bool IsLaserWelder(this MachineMajorType type) => type == MachineMajorType.LaserWelder;
        public static bool IsWelderRobot(this MachineMajorType type) => type == MachineMajorType.WelderRobot;
        /// <summary>溶接機(アーク・レーザー・ロボット)か</summary>
        public static bool IsWelderGroup(this MachineMajorType type)
            => type == MachineMajorType.Welder || type == MachineMajorType.LaserWelder || type == MachineMajorType.WelderRobot;
        /// <summary>
        /// Not in the machine or welder groups, so it stops as Stagnation, uses Program/Block
        /// wording, has no tools, and keeps the 10 ms save span that every type except Mc gets.
        /// </summary>
        public static bool IsHandlingRobot(this MachineMajorType type) => type == MachineMajorType.HandlingRobot;
        public static bool IsIotPositioner(this MachineMajorType type) => type == MachineMajorType.IotPositioner;
        public static bool IsTransferRobotsArm(this MachineMajorType type) => type == MachineMajorType.TransferRobotsArm;
        /// <summary>
        /// Csv is a no-logger type, so this check also turns LoggingSupport off.
        /// </summary>
        public static bool IsCsvGroup(this MachineMajorType type) => type == MachineMajorType.Csv;
        public static bool IsEnOcean(this MachineMajorType type) => type == MachineMajorType.EnOcean;
        public static bool IsSignalTower(this MachineMajorType type) => type == MachineMajorType.SignalTower;
        public static bool IsCamera(this MachineMajorType type) => type == MachineMajorType.Camera;
        public static bool IsHumanDetect(this MachineMajorType type) => type == MachineMajorType.HumanDetect;
        public static bool IsRemote(this MachineMajorType type) => type == MachineMajorType.Remote;
        public static bool IsObjectDetection(this MachineMajorType type) => type == MachineMajorType.ObjectDetection;
        /// <summary>
        /// Unconnect is one of the IsNoLogger types, so LoggingSupport is false for it.
        /// HumanDetect, Remote and ObjectDetection are not in that list, so they report logging
        /// support.
        /// </summary>
        public static bool IsUnconnect(this MachineMajorType type) => type == MachineMajorType.Unconnect;
        /// <summary>ロガー(PC)を持たない設備か</summary>
        public static bool IsNoLogger(this MachineMajorType type)
            => type.IsCsvGroup() || type.IsEnOcean() || type.IsSignalTower() || type.IsCamera() || type.IsUnconnect();

        /// <summary>停止を表す稼働状態(工作機械・溶接機は停止、それ以外は停滞)</summary>
        public static OperationType StopOperationType(this MachineMajorType type)
            => type.IsMcGroup() || type.IsWelderGroup() ? OperationType.Stop : OperationType.Stagnation;

        /// <summary>プログラム評価ができるか(標準の評価設定がある工作機械と溶接機)</summary>
        public static bool ProgramEvaluationSupport(this MachineMajorType type)
            => type == MachineMajorType.Mc || type == MachineMajorType.Welder;

        /// <summary>加工結果の重ね合わせができるか</summary>
        public static bool CutResultOverlaySupport(this MachineMajorType type) => type.IsMc();

        /// <summary>プログラムの呼び名 (welders run jobs, machines programs)</summary>
        public static string ProgramWord(this MachineMajorType type) => type.IsWelderGroup() ? "Job" : "Program";

        /// <summary>ブロックの呼び名 (welders count steps, machines blocks)</summary>
        public static string BlockWord(this MachineMajorType type) => type.IsWelderGroup() ? "Step" : "Block";

        /// <summary>工具(寿命)を持つ設備か</summary>
        public static bool ToolSupport(this MachineMajorType type) => type.IsMcGroup();

        /// <summary>ロガーで記録するか</summary>
        public static bool LoggingSupport(this MachineMajorType type) => type.IsNoLogger() == false;

        /// <summary>加工補足ファイルがあるか</summary>
        public static bool ProcessSupplementSupport(this MachineMajorType type) => type.IsMcGroup() || type.IsWelderGroup();

        /// <summary>加工過程(切削結果)の記録があるか</summary>
        public static bool ResultSupport(this MachineMajorType type) => type.IsMcGroup() || type.IsWelderGroup();

        /// <summary>加工過程データの保存周期(ミリ秒)</summary>
        public static double DataSaveSpan(MachineMajorType type) => type.IsMcGroup() ? 100 : 10;

        /// <summary>既定で表示するトレンド</summary>
        public static CutResultTrendType DefaultCutResultTrendType(this MachineMajorType type)
            => type.IsMcGroup() ? CutResultTrendType.MSPINDLE : CutResultTrendType.FeedRate;
    }
}
