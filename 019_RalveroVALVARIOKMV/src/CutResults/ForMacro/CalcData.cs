/*
 * Holds one calculation-sheet row: tool, program number, B axis, G code, spindle speed, feed and
 * sample counts. Cutting length, cutting speed, feed per revolution, feed per tooth and the times
 * are computed on read from those fields. Each time is a count multiplied by the sample interval
 * in seconds, divided by 60, giving minutes.
 */
using System;

namespace Ralvero.VALVARIO.KMV.CutResults.ForMacro
{
    class CalcData
    {
        ToolInfo _tool;
        public ToolInfo Tool
        {
            // A null tool is replaced by a new default ToolInfo on first read, so reading Tool
            // never yields null.
            get => _tool ??= new ToolInfo();
            set => _tool = value;
        }

        public string PRGNo { get; set; }
        public double BAxis { get; set; }
        public double GCode { get; set; }
        public double CuttingLength => F * CuttingTime;
        public double Rpm { get; set; }
        /// <summary>
        /// Diameter 10 at 1000 rpm gives π·10·1000/1000 ≈ 31.4.
        /// </summary>
        public double V => Math.PI * Tool.Diameter * Rpm / 1000.0;
        public double F { get; set; }
        /// <summary>
        /// Zero rpm, or a zero cutter count below, gives 0 instead of dividing by zero.
        /// </summary>
        public double fr => Rpm == 0.0 ? 0.0 : F / Rpm;
        public double fz => Tool.CutterNum == 0.0 ? 0.0 : fr / Tool.CutterNum;
        public int CuttingCount { get; set; }
        public int FeedCount { get; set; }
        public int AtcApcCount { get; set; }
        public double DataIntervalSec { get; set; }
        /// <summary>
        /// For example, 120 samples at 0.5 s give 1.0 minute.
        /// </summary>
        public double CuttingTime => CuttingCount * DataIntervalSec / 60.0;
        public double FeedTime => FeedCount * DataIntervalSec / 60.0;
        public double AtcApcTime => AtcApcCount * DataIntervalSec / 60.0;

        public CalcData(MacroStateParam param, ToolInfo tool, bool forOmMfg)
        {
            //ツール情報はそのまま保存
            Tool = tool;
            //codeは差込の可能性があるので、カウントよりさきに保存
            PRGNo = param.PRGNo;
            // With forOmMfg the raw speed is divided by ten, so 12000 becomes 1200.
            Rpm = forOmMfg ? param.RpmNum / 10.0 : param.RpmNum;
            F = param.FeedSpeed;
            CuttingCount = param.ProcessCount;
            FeedCount = param.RapidFeedCount;
            AtcApcCount = param.ATCCount;
            DataIntervalSec = param.DataIntervalSec;
            BAxis = param.BAxis;
            GCode = param.GCode;
        }
        /// <summary>
        /// Only the three counts accumulate. Program, speed, feed, axis and G code keep the values
        /// given to the constructor.
        /// </summary>
        public void AddCount(MacroStateParam param)
        {
            CuttingCount += param.ProcessCount;
            FeedCount += param.RapidFeedCount;
            AtcApcCount += param.ATCCount;
        }
    }
}
