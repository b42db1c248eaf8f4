/*
 * Range<T> holds a minimum, a maximum and an optional step, and can test, clamp and list values in
 * that range. Range.New builds one with inferred types. RangeDouble and RangeInt keep a Min and
 * Max pair for search conditions and read or write both through an IniFlow. In that flow each
 * value defaults to 0.
 */
using System;
using System.Collections.Generic;

namespace Ralvero.Common.Data
{
    /// <summary>値の範囲 (最小・最大・刻み)</summary>
    public struct Range<T> where T : struct, IComparable<T>
    {
        public Range(T min, T max)
        {
            Min = min;
            Max = max;
            Step = null;
        }

        public Range(T min, T max, T step) : this(min, max)
        {
            Step = step;
        }

        public T Min { get; set; }
        public T Max { get; set; }

        /// <summary>刻み (null なら刻みなし)</summary>
        public T? Step { get; set; }

        /// <summary>小数点以下の桁数 (Step の桁数)</summary>
        public int DecimalPlaces
        {
            get
            {
                // With no step the places count is 0.
                if (Step.HasValue.Not()) { return 0; }
                var d = Convert.ToDecimal(Step.Value);
                int places = 0;
                // The step is multiplied by 10 until it is whole, capped at 10 places. For
                // example, 0.25 becomes 2.5 and then 25, giving 2.
                while (d != decimal.Truncate(d) && places < 10)
                {
                    d *= 10;
                    places++;
                }
                return places;
            }
        }

        /// <summary>"Min - Max" (for showing the range)</summary>
        public string Text => $"{Min} - {Max}";

        public bool Contains(T value) => value.CompareTo(Min) >= 0 && value.CompareTo(Max) <= 0;

        /// <summary>範囲内に収めた値</summary>
        public T ValidateValue(T value)
        {
            if (value.CompareTo(Min) < 0) { return Min; }
            if (value.CompareTo(Max) > 0) { return Max; }
            return value;
        }

        /// <summary>Min から Max まで Step ごとの値 (Step がなければ 1 ごと)</summary>
        public List<T> GetValues()
        {
            var ret = new List<T>();
            // Without a Step the values go up by 1 from Min.
            var step = Step.HasValue ? Convert.ToDouble(Step.Value) : 1d;
            var max = Convert.ToDouble(Max);
            // The slack of step × 1e-9 keeps Max when adding the step overshoots it. For example,
            // 0 + 0.1 + 0.1 + 0.1 gives 0.30000000000000004, which still passes for Max 0.3.
            for (var v = Convert.ToDouble(Min); v <= max + step * 1e-9; v += step)
            {
                // Each value is accumulated as a double and then converted back to T, so for an
                // integer T it is rounded by Convert.
                ret.Add((T)Convert.ChangeType(v, typeof(T)));
            }
            return ret;
        }

        public override string ToString() => Text;
    }

    public static class Range
    {
        public static Range<T> New<T>(T min, T max) where T : struct, IComparable<T> => new Range<T>(min, max);

        public static Range<T> New<T>(T min, T max, T step) where T : struct, IComparable<T> => new Range<T>(min, max, step);
    }

    /// <summary>実数の範囲 (検索条件の値)</summary>
    public class RangeDouble : ConfigBase
    {
        public RangeDouble() { }

        public RangeDouble(double min, double max)
        {
            Min = min;
            Max = max;
        }

        public RangeDouble((double Min, double Max) value) : this(value.Min, value.Max) { }

        public RangeDouble(Range<double> value) : this(value.Min, value.Max) { }

        public double Min { get; set; }
        public double Max { get; set; }

        /// <summary>
        /// A new flow is built on each access, binding Min and Max to this instance.
        /// </summary>
        IniFlow<RangeDouble> Flow
        {
            get
            {
                var flow = new IniFlow<RangeDouble>(this);
                flow.Add(x => x.Min, 0d);
                flow.Add(x => x.Max, 0d);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }

    /// <summary>整数の範囲 (検索条件の値)</summary>
    public class RangeInt : ConfigBase
    {
        public RangeInt() { }

        public RangeInt(int min, int max)
        {
            Min = min;
            Max = max;
        }

        /// <summary>
        /// Math.Round rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
        /// </summary>
        public RangeInt((double Min, double Max) value) : this((int)Math.Round(value.Min), (int)Math.Round(value.Max)) { }

        /// <summary>
        /// A Range&lt;double&gt; goes through the tuple constructor, so its bounds are rounded the
        /// same way.
        /// </summary>
        public RangeInt(Range<double> value) : this((value.Min, value.Max)) { }

        public int Min { get; set; }
        public int Max { get; set; }

        /// <summary>
        /// As in RangeDouble, each access builds a flow for this instance.
        /// </summary>
        IniFlow<RangeInt> Flow
        {
            get
            {
                var flow = new IniFlow<RangeInt>(this);
                flow.Add(x => x.Min, 0);
                flow.Add(x => x.Max, 0);
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
