/*
 * Holds a two-part value filter: Item1 tests one value against its own bounds, Item2 tests
 * another, and LogicalOp joins the two results in Evaluate. Settings persist through an IniFlow
 * that stores Enabled and LogicalOp beside the nested item sections, and Validate coerces the
 * operator before delegating to each item. Enabled only gates the text from Expression; Evaluate
 * runs regardless of it. Item1 starts on ModalF and Item2 on ModalS.
 */
namespace GalleVio.Ai
{
    using System.Collections.Generic;
    using System.ComponentModel;
    using Ralvero.Common.Data;
    using Ralvero.Common.UI;
    using Ralvero.VALVARIO.KMLib.Enums;
    using Ralvero.VALVARIO.KMLib.Work;

    [TypeConverter(typeof(CommentPropertyConverter))]
    public class ValueFilterConfig : ConfigBase
    {
        #region Propertie
        public bool Enabled { get; set; }

        public LogicalOperator LogicalOp { get; set; }

        public ValueFilterItemConfig Item1 { get; set; } = new ValueFilterItemConfig();

        public ValueFilterItemConfig Item2 { get; set; } = new ValueFilterItemConfig();
        #endregion

        /// <summary>
        /// Trend types are assigned before Clear because the item flow registers TrendType with its
        /// current value as the default, so these assignments become the TrendType default that
        /// each item flow supplies.
        /// </summary>
        public ValueFilterConfig()
        {
            this.Item1.TrendType = CutResultTrendType.ModalF;
            this.Item2.TrendType = CutResultTrendType.ModalS;

            this.Clear();
        }

        #region Interface impl.
        /// <summary>
        /// A fresh IniFlow is built on every access, so Read and Write each use a mapping taken at
        /// that moment; Enabled defaults to false and LogicalOp to AND.
        /// </summary>
        private IniFlow<ValueFilterConfig> Flow
        {
            get
            {
                var flow = new IniFlow<ValueFilterConfig>(this);

                flow.Add(x => x.Enabled, false);
                flow.Add(x => x.LogicalOp, LogicalOperator.AND);

                // The section key names, "Item1" and "Item2", tie each nested item to its own
                // stored section.
                flow.AddConfig(this.Item1, "Item1");
                flow.AddConfig(this.Item2, "Item2");

                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => this.Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => this.Flow.Write(ini, all);

        public override void Validate()
        {
            // LogicalOp is checked against the list from LogicalOperatorMixIn.GetAll, then each
            // item validates its own operators and values.
            this.LogicalOp = this.LogicalOps.ValidateValue(this.LogicalOp);

            this.Item1.Validate();
            this.Item2.Validate();
        }
        #endregion

        #region Property

        /// <summary>加工分析情報種別1</summary>
        public CutResultTrendType TrendType1
        {
            get => this.Item1.TrendType;
        }

        /// <summary>加工分析情報1</summary>
        public CutResultTrendInfo TrendInfo1
        {
            // Builds a new CutResultTrendInfo from Item1's current trend type on each read, so it
            // follows later changes to Item1.TrendType.
            get => new CutResultTrendInfo(this.TrendType1);
        }

        /// <summary>加工分析情報種別2</summary>
        public CutResultTrendType TrendType2
        {
            get => this.Item2.TrendType;
        }

        /// <summary>加工分析情報2</summary>
        public CutResultTrendInfo TrendInfo2
        {
            // As TrendInfo1, but built from Item2's trend type.
            get => new CutResultTrendInfo(this.TrendType2);
        }

        /// <summary>加工分析情報種別リスト1</summary>
        public List<CutResultTrendType> Item1TrendTypes =>
           new List<CutResultTrendType>{
               CutResultTrendType.FeedRate,
               CutResultTrendType.ModalF,
               CutResultTrendType.FeedRatePerRev,
               CutResultTrendType.ModalFRev,
               CutResultTrendType.ModalFRaw,
            };

        /// <summary>加工分析情報種別リスト2</summary>
        public List<CutResultTrendType> Item2TrendTypes =>
           new List<CutResultTrendType>{
               CutResultTrendType.MainAxisRev,
               CutResultTrendType.ModalS,
               CutResultTrendType.ModalSMPerMin,
               CutResultTrendType.ModalSRaw,
            };

        /// <summary>加工分析情報種別リスト</summary>
        public List<CutResultTrendType> TrendTypes => new List<CutResultTrendType> { this.TrendType1, this.TrendType2 };

        /// <summary>加工分析情報リスト</summary>
        public List<CutResultTrendInfo> TrendInfos => new List<CutResultTrendInfo> { this.TrendInfo1, this.TrendInfo2 };

        /// <summary>論理演算子コレクション</summary>
        public List<LogicalOperator> LogicalOps => LogicalOperatorMixIn.GetAll();
        #endregion

        #region Method

        /// <summary>比較</summary>
        /// <param name="val1">値1</param>
        /// <param name="val2">値2</param>
        public bool Evaluate(double val1, double val2)
            => LogicalOperatorMixIn.Evaluate(this.LogicalOp, this.Item1.Evaluate(val1), this.Item2.Evaluate(val2));
        #endregion

        #region Expression

        /// <summary>表現</summary>
        public string Expression
            => this.Enabled
            ? LogicalOperatorMixIn.Expression(this.LogicalOp, this.Item1.Expression(), this.Item2.Expression())
            : "";
        #endregion
    }
}
