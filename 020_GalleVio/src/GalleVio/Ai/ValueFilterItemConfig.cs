/*
 * Holds one bounded comparison on a trend value: Evaluate needs both ComparisonOperatorMixIn
 * checks to pass, (Value1, val) with ComparisonOp1 and (val, Value2) with ComparisonOp2, so the
 * tested value sits between the two operands. Expression renders the same check as text with the
 * trend type in the middle. Persistence goes through an IniFlow, and Validate limits the operators
 * and values.
 */
namespace GalleVio.Ai
{
    using System.Collections.Generic;
    using System.ComponentModel;
    using Ralvero.Common.Data;
    using Ralvero.Common.UI;
    using Ralvero.VALVARIO.KMLib.Enums;

    [TypeConverter(typeof(CommentPropertyConverter))]
    public class ValueFilterItemConfig : ConfigBase
    {
        #region Property

        /// <summary>値1</summary>
        public double Value1 { get; set; }

        /// <summary>比較演算子1</summary>
        public ComparisonOperator ComparisonOp1 { get; set; } = ComparisonOperator.LessEqualThan;

        /// <summary>値2</summary>
        public double Value2 { get; set; }

        /// <summary>比較演算子2</summary>
        public ComparisonOperator ComparisonOp2 { get; set; } = ComparisonOperator.LessEqualThan;

        /// <summary>加工分析情報種別</summary>
        public CutResultTrendType TrendType { get; set; } = CutResultTrendType.ModalF;
        #endregion

        #region ctor
        /// <summary>
        /// Field initializers run first, then Clear; a parent that sets TrendType afterwards
        /// changes the value this item's flow uses as its TrendType default.
        /// </summary>
        public ValueFilterItemConfig()
        {
            this.Clear();
        }
        #endregion

        #region Interface impl.
        private IniFlow<ValueFilterItemConfig> Flow
        {
            get
            {
                var flow = new IniFlow<ValueFilterItemConfig>(this);

                // Flow defaults are Value1 100 and Value2 0, each with LessEqualThan, while the
                // property initializers leave both values at 0.
                flow.Add(x => x.Value1, 100d);
                flow.Add(x => x.ComparisonOp1, ComparisonOperator.LessEqualThan);
                flow.Add(x => x.Value2, 0d);
                flow.Add(x => x.ComparisonOp2, ComparisonOperator.LessEqualThan);

                // The default is whatever TrendType holds when the flow is built, so there is no
                // fixed fallback and the ValueFilterConfig constructor's assignment becomes the
                // default.
                flow.Add(x => x.TrendType, this.TrendType);

                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => this.Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => this.Flow.Write(ini, all);

        public override void Validate()
        {
            // ComparisonOps offers only LessEqualThan and LessThan; each operator goes through
            // ValidateValue against that list.
            this.ComparisonOp1 = this.ComparisonOps.ValidateValue(this.ComparisonOp1);
            this.ComparisonOp2 = this.ComparisonOps.ValidateValue(this.ComparisonOp2);

            // Both values go through Range.New(-1e6, 1e6, 1e-6), which is rebuilt on each read of
            // ValueRange.
            this.Value1 = this.ValueRange.ValidateValue(this.Value1);
            this.Value2 = this.ValueRange.ValidateValue(this.Value2);
        }
        #endregion

        #region Property

        /// <summary>比較演算子種別リスト</summary>
        public List<ComparisonOperator> ComparisonOps
            => new List<ComparisonOperator> { ComparisonOperator.LessEqualThan, ComparisonOperator.LessThan };

        /// <summary>値範囲</summary>
        public Range<double> ValueRange
            => Range.New(-1e6, 1e6, 1e-6);
        #endregion

        #region Method

        /// <summary>比較</summary>
        /// <param name="val">値</param>
        public bool Evaluate(double val)
            =>
            ComparisonOperatorMixIn.Evaluate(this.ComparisonOp1, this.Value1, val)
            && ComparisonOperatorMixIn.Evaluate(this.ComparisonOp2, val, this.Value2);
        #endregion

        #region Expression

        /// <summary>表現</summary>
        public string Expression()
            => string.Format("{0} {1} {2} {3} {4}"
            , this.Value1
            , ComparisonOperatorMixIn.Symbol(this.ComparisonOp1)
            , this.TrendType
            , ComparisonOperatorMixIn.Symbol(this.ComparisonOp2)
            , this.Value2
            );
        #endregion
    }
}
