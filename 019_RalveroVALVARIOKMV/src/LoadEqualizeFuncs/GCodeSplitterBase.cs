/*
 * Turns one NC program block into one or more blocks whose feed rates are scaled to even out
 * cutting load. Through GetSplitCode, a subclass relies on these helpers. EndPoint and IsAbsolute
 * read the block's target and its absolute or incremental mode. VaridateEndValues trims and
 * completes the split points so that they finish on that target. CalcFeedRate turns a span's
 * maximum load into an output feed, and CalcSplitCodes renders points and feeds as NC text lines
 * that each end with a version comment. FloatMixin and MinValueCalcInfo format word values with or
 * without a decimal point, matching the original block.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMVL;
using GalleVio.Enums;

namespace Ralvero.VALVARIO.KMV.LoadEqualizeFuncs
{
    public abstract class GCodeSplitterBase
    {
        /// <summary>
        /// Subclasses build the replacement lines for one equalize span here, usually by combining
        /// EndPoint, IsAbsolute, VaridateEndValues, CalcFeedRate and CalcSplitCodes.
        /// </summary>
        public abstract List<string> GetSplitCode(
            LoadEqualizeSeq.EqualizeSpanInfo info,
            ICutResult result,
            int pathIndex,
            LoadEqualizeConditionsConfig config,
            LoadEqualizeResult eqRes);

        /// <summary>
        /// Is incremented by one and written as two digits in every generated line's trailing
        /// comment, so 0 yields "(SELSAREN-MICS01)".
        /// </summary>
        public int BefoEqualizeVersion { get; set; }

        /// <summary>
        /// 平均負荷と最大負荷、送り速度の上限を考慮して、送り速度倍率を計算する。
        /// </summary>
        /// <param name="maxLoad">平均化区間での最大負荷</param>
        /// <param name="srcFeedRate">元の送り速度</param>
        /// <param name="config">負荷平均化を行う条件</param>
        /// <param name="rate">送り速度倍率</param>
        /// <param name="baseFeed">下限送り速度</param>
        /// <returns>出力送り速度</returns>
        protected float CalcFeedRate(
            float maxLoad,
            float srcFeedRate,
            LoadEqualizeConditionsConfig config,
            float outfeedRate,
            float baseFeed,
            out  double rate,
            float rpm)
        {
            // Starting at 1 means every early return reports that no scaling was applied.
            rate = 1;
            // Past the target with over-target equalizing turned off, the feed passes through
            // unchanged.
            if (maxLoad > config.TargetValue && config.EnabledTargetOverEqualize.Not())
            {
                return outfeedRate;
            }

            // Replaces a near-zero load to avoid dividing by zero; a target of 50 then gives a
            // ratio of 5000, which the limits below cap.
            if (maxLoad.Nearly0())
            {
                maxLoad = 0.01f;
            }

            var loadRate = config.TargetValue / maxLoad;

            // If the ratio is not a usable number, the feed is returned unchanged with rate 1.
            if (loadRate.IsValue().Not())
            {
                return outfeedRate;
            }

            float feedRate; //送り速度上限値
            if (config.MaxFeedRateIsValue) //直接指定した上限送り速度を使用
            {
                // With src 1000, target 80 and max load 40, the ratio is 2, giving 2000, which
                // MaxFeedRateValue then caps.
                feedRate = (float)(srcFeedRate * loadRate);
                feedRate = (float)Math.Min(feedRate, config.MaxFeedRateValue);
            }
            else //負荷から上限送り速度のタイプならば、指定倍率を使用してから上限に制限
            {
                // The configured multiplier caps the load ratio: with times 1.5 and ratio 2, src
                // 1000 becomes 1500 before the rpm-dependent limit is applied.
                double mulTimes = Math.Min(config.MaxFeedRateTimes, loadRate);

                feedRate = (float)(srcFeedRate * mulTimes);
                feedRate = config.ToLimitFeedRate(feedRate,rpm);
            }

            // The ratio is taken after limiting and then applied to outfeedRate rather than
            // srcFeedRate, so the same scaling carries over to the output feed.
            rate = feedRate / srcFeedRate;
            if (rate.IsValue().Not())
            {
                Program.ThrowException(ResStr(1));
            }

            //元の送りよりも小さければ補正しない
            if (outfeedRate * rate <= baseFeed)
            {
                // Example: outfeedRate 500 and rate 0.5 give 250, which is at or below a baseFeed
                // of 300, so 300 is returned and the rate is reset to 1.
                rate = 1;
                return baseFeed;
            }

            return (float) (outfeedRate*rate);
        }

        /// <summary>
        /// Looks up message number no under this class's key in the program's resource strings.
        /// </summary>
        private static string ResStr(int no)
        {
            return Program.ResStr.Get("GCodeSplitterBase", no);
        }

        protected List<string> CalcSplitCodes(
            List<float> feedRates,
            List<Point3DF> writePoints,
            LoadEqualizeSeq.EqualizeSpanInfo info,
            ICutResult result,
            bool isAbsolute, int pathIndex)
        {
            // Feeds and points pair up index by index, one output line each, so differing counts
            // are an error.
            if (feedRates.Count != writePoints.Count)
            {
                Program.ThrowException(ResStr(2));
            }

            var gcode = EqualizeGCodeMixin.ToDouble(info.GCodeType);
            // True when the original block carries the G word for this span's G code type;
            // CreatePgCode then writes that word on the first output line only.
            var writeG = result.PrgCodes[pathIndex][info.Span.PrgName].VariableValues[info.Span.BlockNo]
                .Any(x => x.VariableChar.Equals('G') && x.Value.Equals(gcode));

            // Works on copies, so the element replacement in CreatePgCode's inch branch never
            // reaches the caller's writePoints.
            var feedRate2 = new List<float>();
            var point2 = new List<Point3DF>();
            for (int i = 0; i < feedRates.Count; i++)
            {
                feedRate2.Add(feedRates[i]);
                point2.Add(writePoints[i]);
            }

            var comment = result.PrgCodes[pathIndex][info.Span.PrgName].GetComment(info.Span.BlockNo, false);

            // Keeps every word except the span's G code and the axis and feed words, because those
            // are regenerated on each line.
            var variableList =
                result.PrgCodes[pathIndex][info.Span.PrgName].VariableValues[info.Span.BlockNo]
                    .Where(x => (x.VariableChar.Equals('G') && x.Value.Equals(gcode)).Not() &&
                                x.VariableChar.EqualsAny('X', 'Y', 'Z', 'F', 'U','V','W').Not())
                    .ToList();

            return CreatePgCode(info, feedRate2, writeG, point2, variableList, comment, result, pathIndex);
        }

        protected Point3DF CalcWritePoint(Point3DF end, Point3DF target)
        {
            // Target coordinates are kept only on axes the end point has; an axis that is NaN in
            // end stays NaN and is therefore not written.
            var x = float.IsNaN(end.X) ? float.NaN : target.X;
            var y = float.IsNaN(end.Y) ? float.NaN : target.Y;
            var z = float.IsNaN(end.Z) ? float.NaN : target.Z;

            return new Point3DF(x, y, z);
        }

        private string CreateEqualizeVerComment(int befoVersion)
        {
            return string.Format("(SELSAREN-MICS{0:00})", befoVersion + 1);
        }

        /// <summary>
        /// Inch programs trigger conversion of feeds and points in CreatePgCode.
        /// </summary>
        private LengthUnitType TargetUnitType(ICutResult res) { return res.GetLengthUnitType(); }

        private List<string> CreatePgCode(
            LoadEqualizeSeq.EqualizeSpanInfo info,
            List<float> feed2,
            bool writeG,
            List<Point3DF> point2,
            List<McPrgBlockVariableInfo> variableList, List<string> comments, ICutResult result,
            int pathIndex)
        {
            // Feeds and points are computed in millimetres and converted here for inch programs.
            if (TargetUnitType(result).IsInch())
            {
                feed2 = feed2.Select(x => KMLib.AnyClass.MmToInch(x).ToFloat()).ToList();

                var targetPoint = point2.Last(); //Fがエラーでは１つしかない場合にFの値をインチにしてしまうことが回避される
                point2 = point2
                    .Select(x => new Point3DF(KMLib.AnyClass.MmToInch(x.X).ToFloat(),
                        KMLib.AnyClass.MmToInch(x.Y).ToFloat(), KMLib.AnyClass.MmToInch(x.Z).ToFloat())).ToList();

                // Puts the last point back as it was before conversion.
                point2[point2.LastIndex()] = targetPoint;
            }


            // With a single point, the original block text is reused and only its F word is
            // replaced.
            if (point2.Count == 1)
            {
                // Comments are stripped first so that they can be appended again after the new F
                // word.
                var line = McPrgCode.RemoveComment(((ReadOnlyCollection<string>)result.PrgCodes[pathIndex][info.Span.PrgName])[info.Span.BlockNo]);
                line = line.Replace("\r", "");
                line = line.Replace("\n", "");

                // Removes a numeric F word or a bracketed F[...] expression, so "G01X10.F200."
                // becomes "G01X10." before the new feed is added.
                line = line.ReplaceByRegex(@"(F[\-\d\.]+)|F\[.*\]", "");
                line += "F{0}".FormatStr(feed2.First().NcVarToStringMinLimit());

                line += comments.JoinStr("");
                line += CreateEqualizeVerComment(BefoEqualizeVersion);
                return new List<string> {line};
            }

            var outValues = new List<string>();
            var codeInfo = result.PrgCodes[pathIndex][info.Span.PrgName].VariableValues[info.Span.BlockNo];
            var variableChars = codeInfo.Select(x => x.VariableChar).ToList();

            // Incremental letters are used when the original block used them, so the split lines
            // keep its addressing.
            var xStr = variableChars.Contains('U') ? "U" : "X";
            var yStr = variableChars.Contains('V') ? "V" : "Y";
            var zStr = variableChars.Contains('W') ? "W" : "Z";

            var minCoeff = McMinUnitSeq.CalcMinCoeff(result.Mc, false, true);
            // A block starting with '/' is a skippable block; the slash is repeated on every
            // generated line so they all keep that behaviour.
            var writeSlash = ((ReadOnlyCollection<string>)result.PrgCodes[pathIndex][info.Span.PrgName])[info.Span.BlockNo].First().Equals('/');

            // Each axis follows the decimal-point style of its original word, defaulting to
            // decimal notation when the block lacks that word.
            var xMinLimit = new MinValueCalcInfo()
            {
                DecPtExist = codeInfo.FirstOrDefault(x => x.IsVarInfo(xStr[0]))?.DecimalPtExist ?? true,
                MinValueCoeff = minCoeff
            };
            var yMinLimit = new MinValueCalcInfo()
            {
                DecPtExist = codeInfo.FirstOrDefault(x => x.IsVarInfo(yStr[0]))?.DecimalPtExist ?? true,
                MinValueCoeff = minCoeff
            };
            var zMinLimit = new MinValueCalcInfo()
            {
                DecPtExist = codeInfo.FirstOrDefault(x => x.IsVarInfo(zStr[0]))?.DecimalPtExist ?? true,
                MinValueCoeff = minCoeff
            };

            // Produces one line per feed entry; point2 is indexed in step with feed2, which
            // CalcSplitCodes guarantees.
            for (int i = 0; i < feed2.Count; i++)
            {
                string line = "";

                if (writeSlash)
                {
                    line += "/";
                }

                // G and N words from the kept list come first on each line.
                line += variableList
                    .Where(x => x.IsVarInfo('G', 'N')).Select(x =>
                        "{0}{1}".FormatStr(x.VariableChar, x.Value.ToFloat().NcVarToString(x.VariableChar))).ToList().
                    JoinStr("");

                if (i == 0 & writeG)
                {
                    line += "G{0}".FormatStr(EqualizeGCodeMixin.ToDouble(info.GCodeType));
                }

                // A NaN coordinate means that axis is not written on this line.
                if (float.IsNaN(point2[i].X).Not())
                {
                    line += "{1}{0}".FormatStr(point2[i].X.NcVarToString('X',xMinLimit), xStr);
                }

                if (float.IsNaN(point2[i].Y).Not())
                {
                    line += "{1}{0}".FormatStr(point2[i].Y.NcVarToString('Y',yMinLimit), yStr);
                }

                if (float.IsNaN(point2[i].Z).Not())
                {
                    line += "{1}{0}".FormatStr(point2[i].Z.NcVarToString('Z', zMinLimit), zStr);
                }

                // Other kept words are repeated on every line, each formatted with its own
                // decimal-point style.
                if (variableList.Count > 0)
                {
                    line += variableList.Where(x => x.IsVarInfo('G', 'N').Not())
                        .Select(x =>
                            "{0}{1}".FormatStr(x.VariableChar, x.Value.ToFloat().NcVarToString(x.VariableChar, new MinValueCalcInfo(x.DecimalPtExist, minCoeff))))
                        .ToList().JoinStr("");
                }

                // 送り速度はFで指定する
                line += "F" + feed2[i].NcVarToStringMinLimit();

                // The original comments appear only on the first generated line, while the version
                // comment is added to every line.
                if (outValues.Count == 0)
                {
                    line += comments.JoinStr("");
                }

                line += CreateEqualizeVerComment(BefoEqualizeVersion);
                outValues.Add(line);
            }

            return outValues;
        }


        protected Point3DF EndPoint(LoadEqualizeSeq.EqualizeSpanInfo info, ICutResult result, LoadEqualizeConditionsConfig config, int pathIndex)
        {
            // With splitting disabled, the origin is returned as a placeholder.
            if (config.EnabledGCodeSplit.Not())
            {
                return new Point3DF(0, 0, 0);
            }

            var code = result.PrgCodes[pathIndex][info.Span.PrgName].VariableValues[info.Span.BlockNo];

            // Each axis takes its first absolute or incremental word, scaled by NcValueMinCoeff;
            // an axis absent from the block becomes NaN.
            var x = GetVarValueFromCode(code, config.NcValueMinCoeff, 'X', 'U');
            var y = GetVarValueFromCode(code, config.NcValueMinCoeff, 'Y', 'V');
            var z = GetVarValueFromCode(code, config.NcValueMinCoeff, 'Z', 'W');

            return new Point3DF(x, y, z);
        }

        private float GetVarValueFromCode(List<McPrgBlockVariableInfo> varInfos , double minCoeff, params char[] values)
        {
            // Falls back to NaN when no word with the given letters exists.
            return (float)varInfos.Where(a => a.IsVarInfo(values)).Select(a => a.GetValue(minCoeff)).ToList().FirstOrDefault(double.NaN);
        }

        protected bool IsAbsolute(LoadEqualizeSeq.EqualizeSpanInfo info, ICutResult result, int pathIndex)
        {
            var mtType = result.Mc.GetMtType();

            // Any U, V or W word marks the block as incremental.
            if (result.PrgCodes[pathIndex][info.Span.PrgName].VariableValues[info.Span.BlockNo]
                .Any(a => a.VariableChar.EqualsAny('U', 'V', 'W')))
            {
                return false;
            }

            // Laser machines on the MAIN path are always treated as absolute; otherwise the
            // G90/G91 counts over the span's trend G codes decide, so 3 versus 2 gives absolute
            // and a tie also gives absolute.
            if (mtType.Equals(MtType.LASER).Not() || result.PathResults[pathIndex].GCodeType.Equals(GCodeType.MAIN).Not())
            {
                var trend = info.Trends.ThinsTrends;

                if (trend.GCodes.Count > 0)
                {
                    int abs90 = trend.GCodes.Count(x => x.Contains(90));
                    int abs91 = trend.GCodes.Count(x => x.Contains(91));

                    return abs90 >= abs91;
                }

                // Without trend G codes, the modal G90/G91 in effect at the block decides.
                return result.PrgCodes[pathIndex][info.Span.PrgName].SearchG91OrG90(info.Span.BlockNo,
                    result.Mc.MajorType).Equals(90d);
            }
            return true;
        }

        protected float MostDetectValue(IEnumerable<float> values)
        {
            // Returns the most frequent non-zero value; with no non-zero values the result is 0.
            Dictionary<float, int> feedRateCounts = new Dictionary<float, int>();
            foreach (var f in values)
            {
                if (f.NearlyEquals(0).Not())
                {
                    if (feedRateCounts.ContainsKey(f))
                    {
                        feedRateCounts[f]++;
                    }
                    else
                    {
                        feedRateCounts.Add(f, 1);
                    }
                }
            }

            int max = int.MinValue;
            float result = 0;
            // The filter is lazy and reads max as it changes, so it keeps a running maximum; for
            // 100, 200, 200, 0 the result is 200, and on a tie the key enumerated first wins.
            foreach (var key in feedRateCounts.Keys.ToList().Where(item => feedRateCounts[item] > max))
            {
                result = key;
                max = feedRateCounts[key];
            }

            return result;
        }

        private Point3DF Sum3DF(List<Point3DF> pts)
        {
            // Sums each axis after rounding to three decimals and skips NaN entries, so an axis
            // that is NaN everywhere sums to 0.
            var x = pts.Where(p => p.X.IsNaN().Not()).Sum(p => (float)Math.Round(p.X, 3));
            var y = pts.Where(p => p.Y.IsNaN().Not()).Sum(p => (float)Math.Round(p.Y, 3));
            var z = pts.Where(p => p.Z.IsNaN().Not()).Sum(p => (float)Math.Round(p.Z, 3));

            return new Point3DF(x, y, z);
        }

        //endを基準にしてptsとloadのValidateを行う
        protected void VaridateEndValues(List<Point3DF> pts, List<float> loads, Point3DF startDf, Point3DF end,
            bool is90, float defaultLoad)
        {
            // In absolute mode the points are positions, so only the last one must match end
            // within 0.0001 on every axis end defines; otherwise end is appended with defaultLoad.
            if (is90)
            {
                if (pts.Count != 0)
                {
                    var last = pts.Last();
                    var eqx = float.IsNaN(end.X) || last.X.NearlyEquals(end.X, 0.0001f);
                    var eqy = float.IsNaN(end.Y) || last.Y.NearlyEquals(end.Y, 0.0001f);
                    var eqz = float.IsNaN(end.Z) || last.Z.NearlyEquals(end.Z, 0.0001f);
                    if (eqx & eqy & eqz)
                        return;
                }

                pts.Add(end);
                loads.Add(defaultLoad);
            }
            else
            {
                // In incremental mode the points are moves, so trailing moves that overshoot the
                // end are dropped first.
                WriteIncPtValidate(pts, end, loads);

                var shouldIncX = 0f; //最終的に足したら終了点になるように計算する
                var shouldIncY = 0f;
                var shouldIncZ = 0f;
                if (pts.Count != 0)
                {
                    var sum = Sum3DF(pts);

                    var eqx = float.IsNaN(end.X) || sum.X.NearlyEquals(end.X, 0.0001f);
                    var eqy = float.IsNaN(end.Y) || sum.Y.NearlyEquals(end.Y, 0.0001f);
                    var eqz = float.IsNaN(end.Z) || sum.Z.NearlyEquals(end.Z, 0.0001f);

                    if (eqx && eqy && eqz)
                        return;

                    // The remaining gap becomes a final move: end X 10 against summed X 7 appends
                    // 3. An axis that is NaN in end stays NaN, so it is not written.
                    shouldIncX = end.X - sum.X;
                    shouldIncY = end.Y - sum.Y;
                    shouldIncZ = end.Z - sum.Z;
                }

                pts.Add(new Point3DF(shouldIncX, shouldIncY, shouldIncZ));
                loads.Add(defaultLoad);
            }
        }

        /// <summary>
        /// ptsの累積値が終了点を超えなくなるまで、末尾の点と負荷を取り除く
        /// </summary>
        /// <param name="pts"></param>
        /// <param name="end"></param>
        /// <param name="loads"></param>
        private void WriteIncPtValidate(List<Point3DF> pts, Point3DF end, List<float> loads)
        {
            while (true)
            {
                var sum = Sum3DF(pts);

                var incx = sum.X.Abs();
                var incy = sum.Y.Abs();
                var incz = sum.Z.Abs();
                var endx = end.X.Abs();
                var endy = end.Y.Abs();
                var endz = end.Z.Abs();

                // Only magnitudes are compared: end X 5 with summed X 6 drops the last point. An
                // empty list sums to 0, which no end magnitude is below, so the loop always stops.
                var validX = endx.IsNaN() || endx >= incx;
                var validY = endy.IsNaN() || endy >= incy;
                var validZ = endz.IsNaN() || endz >= incz;

                if (validX && validY && validZ)
                {
                    break;
                }

                pts.RemoveAt(pts.LastIndex());
                loads.RemoveAt(loads.LastIndex());
            }
        }
    }

    public static class FloatMixin
    {
        public static float NanToZero(this float value)
        {
            if (value.IsNaN())
            {
                return 0;
            }

            return value;
        }

        /// <summary>
        /// N, S and G words use plain ToString; all other words use the decimal-point rules in
        /// GetDotString.
        /// </summary>
        public static string NcVarToString(this float value, char varChar, MinValueCalcInfo minValueInfo = null)
        {
            if (varChar.EqualsAny('N','S','G'))
            {
                return value.ToString();
            }

            return GetDotString(value, minValueInfo);
        }

        /// <summary>
        /// Clamps the feed to at least 0.001, so zero or negative feeds are never written.
        /// </summary>
        public static string NcVarToStringMinLimit(this float value, MinValueCalcInfo minValueInfo = null)
        {
            return GetDotString(Math.Max(value, 0.001f), minValueInfo);
        }

        private static string GetDotString(float value, MinValueCalcInfo minValueInfo)
        {
            // A null info or a decimal-point style gives decimal notation; otherwise the value is
            // written as an integer count of minimum units, so 1.5 with coefficient 0.001 gives
            // 1500.
            if (minValueInfo?.DecPtExist ?? true)
            {
                return NcValueHelper.GetDotString(value);
            }

            return (value / minValueInfo.MinValueCoeff).ToInt().ToString();
        }
    }

    /// <summary>
    /// Decides how a coordinate is written: DecPtExist selects decimal notation, and MinValueCoeff
    /// is the unit size used when no decimal point is written.
    /// </summary>
    public class MinValueCalcInfo
    {
        public bool DecPtExist { get; set; }
        /// <summary>
        /// Defaults to 1, so an object built without arguments writes whole units without a decimal
        /// point, because DecPtExist defaults to false.
        /// </summary>
        public double MinValueCoeff { get; set; } = 1;

        public MinValueCalcInfo()
        {

        }
        public MinValueCalcInfo(bool decPtExist, double minValueCoeff)
        {
            DecPtExist = decPtExist;
            MinValueCoeff = minValueCoeff;
        }
    }
}
