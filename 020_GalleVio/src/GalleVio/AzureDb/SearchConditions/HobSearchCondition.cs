/*
 * Extends the cutting condition search with hob and workpiece ranges, each made of an enabled flag
 * plus a min and a max. The constructor registers the base flow and every range in an INI flow,
 * which ReadInner and WriteInner use to load and save the settings. GetWheres starts from the base
 * WHERE list and appends one BETWEEN clause per enabled range. Each clause refers to its range
 * through the names of that range's Min and Max properties.
 */
using System.Collections.Generic;
using Alchemy.AlchemyModel;
using Ralvero.Common.Data;
using GalleVio.AzureDb.SearchConditions.Plugin;
using GalleVio.SqlServerModel;
using GalleVio.WcfClass;

namespace GalleVio.AzureDb.SearchConditions
{
    public class HobSearchCondition : CuttingConditionSearchCondition
    {
        public override string OperationFormName
            => MessageType.Hob.Name();

        /// <summary>
        /// Shared bounds for every floating-point range: zero to 999999.999 in steps of 0.001. All
        /// the double Range properties below return this same instance.
        /// </summary>
        private static readonly Range<double> _defaultDoubleRange = new Range<double>(0, 999999.999, 0.001);
        /// <summary>
        /// Shared bounds for every integer range: zero to 999999 in steps of one.
        /// </summary>
        private static readonly Range<int> _defaultIntRange= new Range<int>(0, 999999, 1);

        /// <summary>
        /// Each condition follows one pattern: the stored condition, its allowed Range, and Min and
        /// Max properties that read the stored bounds. GetWheres uses the names of those Min and
        /// Max properties as the SQL parameter names.
        /// </summary>
        public SearchConditionInfo<RangeDouble> Module { get; set; } = new SearchConditionInfo<RangeDouble>(new RangeDouble());
        public Range<double> ModuleRange => _defaultDoubleRange;
        public double ModuleMin => Module.Info.Min;
        public double ModuleMax => Module.Info.Max;

        public SearchConditionInfo<RangeDouble> HobOuterDiameter { get; set; } = new SearchConditionInfo<RangeDouble>(new RangeDouble());
        public Range<double> HobOuterDiameterRange => _defaultDoubleRange;
        public double HobOuterDiameterMin => HobOuterDiameter.Info.Min;
        public double HobOuterDiameterMax => HobOuterDiameter.Info.Max;

        public SearchConditionInfo<RangeInt> HobCutterNum { get; set; } = new SearchConditionInfo<RangeInt>(new RangeInt());
        public Range<int> HobCutterNumRange => _defaultIntRange;
        public int HobCutterNumMin => HobCutterNum.Info.Min;
        public int HobCutterNumMax => HobCutterNum.Info.Max;

        public SearchConditionInfo<RangeDouble> PressureAngle { get; set; } = new SearchConditionInfo<RangeDouble>(new RangeDouble());
        public Range<double> PressureAngleRange => _defaultDoubleRange;
        public double PressureAngleMin => PressureAngle.Info.Min;
        public double PressureAngleMax => PressureAngle.Info.Max;

        public SearchConditionInfo<RangeInt> HobThreads { get; set; } = new SearchConditionInfo<RangeInt>(new RangeInt());
        public Range<int> HobThreadsRange => _defaultIntRange;
        public int HobThreadsMin => HobThreads.Info.Min;
        public int HobThreadsMax => HobThreads.Info.Max;

        public SearchConditionInfo<RangeDouble> LeadAngle { get; set; } = new SearchConditionInfo<RangeDouble>(new RangeDouble());
        public Range<double> LeadAngleRange => _defaultDoubleRange;
        public double LeadAngleMin => LeadAngle.Info.Min;
        public double LeadAngleMax => LeadAngle.Info.Max;

        public SearchConditionInfo<RangeDouble> WorkOuterDiameter { get; set; } = new SearchConditionInfo<RangeDouble>(new RangeDouble());
        public Range<double> WorkOuterDiameterRange => _defaultDoubleRange;
        public double WorkOuterDiameterMin => WorkOuterDiameter.Info.Min;
        public double WorkOuterDiameterMax => WorkOuterDiameter.Info.Max;

        public SearchConditionInfo<RangeInt> WorkTeethNum { get; set; } = new SearchConditionInfo<RangeInt>(new RangeInt());
        public Range<int> WorkTeethNumRange => _defaultIntRange;
        public int WorkTeethNumMin => WorkTeethNum.Info.Min;
        public int WorkTeethNumMax => WorkTeethNum.Info.Max;

        public SearchConditionInfo<RangeDouble> ToothWidth { get; set; } = new SearchConditionInfo<RangeDouble>(new RangeDouble());
        public Range<double> ToothWidthRange => _defaultDoubleRange;
        public double ToothWidthMin => ToothWidth.Info.Min;
        public double ToothWidthMax => ToothWidth.Info.Max;

        public SearchConditionInfo<RangeDouble> SecondToothWidth { get; set; } = new SearchConditionInfo<RangeDouble>(new RangeDouble());
        public Range<double> SecondToothWidthRange => _defaultDoubleRange;
        public double SecondToothWidthMin => SecondToothWidth.Info.Min;
        public double SecondToothWidthMax => SecondToothWidth.Info.Max;

        /// <summary>
        /// Maps this object's settings to INI entries. It is built once in the constructor and then
        /// used by ReadInner and WriteInner.
        /// </summary>
        private IniFlow<HobSearchCondition> Flow { get; }
        public HobSearchCondition()
        {
            Flow = new IniFlow<HobSearchCondition>(this);
            // Registers the base class's own flow before the ranges, so the inherited settings are
            // read and written along with the ranges added below.
            Flow.AddFlow<CuttingConditionSearchCondition>(ConditionFlow);

            // Each range is registered under its property name, so renaming a property also
            // changes the name the flow uses for it.
            Flow.AddChildConfig(Module, nameof(Module));
            Flow.AddChildConfig(HobOuterDiameter, nameof(HobOuterDiameter));
            Flow.AddChildConfig(HobCutterNum, nameof(HobCutterNum));
            Flow.AddChildConfig(PressureAngle, nameof(PressureAngle));
            Flow.AddChildConfig(HobThreads, nameof(HobThreads));
            Flow.AddChildConfig(LeadAngle, nameof(LeadAngle));
            Flow.AddChildConfig(WorkOuterDiameter, nameof(WorkOuterDiameter));
            Flow.AddChildConfig(WorkTeethNum, nameof(WorkTeethNum));
            Flow.AddChildConfig(ToothWidth, nameof(ToothWidth));
            Flow.AddChildConfig(SecondToothWidth, nameof(SecondToothWidth));
        }

        protected override bool ReadInner(IniBase ini)
            => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all)
            => Flow.Write(ini, all);

        /// <summary>
        /// Validates the inherited settings first, then each of the ten ranges in turn.
        /// </summary>
        public override void Validate()
        {
            base.Validate();
            Module.Validate();
            HobOuterDiameter.Validate();
            HobCutterNum.Validate();
            PressureAngle.Validate();
            HobThreads.Validate();
            LeadAngle.Validate();
            WorkOuterDiameter.Validate();
            WorkTeethNum.Validate();
            ToothWidth.Validate();
            SecondToothWidth.Validate();
        }

        /// <summary>
        /// Returns the inherited clauses followed by one clause per enabled range, in declaration
        /// order. A disabled range adds nothing, so with every range off the list is exactly what
        /// the base returns.
        /// </summary>
        public IList<string> GetWheres(Dictionary<DataAttributeKey, List<string>> mcIds)
        {
            // Builds a space-joined BETWEEN clause. For Module it yields "Module Between
            // @ModuleMin And @ModuleMax", an inclusive range on the column of the same name.
            string BetweenStr(string name, string minName, string maxName)
                => new[] { name, "Between", "@" + minName, "And", "@" + maxName }.JoinStr(" ");

            // Switches the inherited tool diameter filter off before the base call, so the base
            // list is built with it disabled. The change stays on this object after the call
            // returns.
            ToolDiameterFilterEnabled = false;

            var list = base.GetWheres(false, mcIds);
            // Range clauses are appended to the list the base returns, so the base clauses always
            // come first.
            if (Module.Enabled)
                list.Add(BetweenStr(nameof(Module), nameof(ModuleMin), nameof(ModuleMax)));
            if (HobOuterDiameter.Enabled)
                list.Add(BetweenStr(nameof(HobOuterDiameter), nameof(HobOuterDiameterMin), nameof(HobOuterDiameterMax)));
            if (HobCutterNum.Enabled)
                list.Add(BetweenStr(nameof(HobCutterNum), nameof(HobCutterNumMin), nameof(HobCutterNumMax)));
            if (PressureAngle.Enabled)
                list.Add(BetweenStr(nameof(PressureAngle), nameof(PressureAngleMin), nameof(PressureAngleMax)));
            if (HobThreads.Enabled)
                list.Add(BetweenStr(nameof(HobThreads), nameof(HobThreadsMin), nameof(HobThreadsMax)));
            if (LeadAngle.Enabled)
                list.Add(BetweenStr(nameof(LeadAngle), nameof(LeadAngleMin), nameof(LeadAngleMax)));
            if (WorkOuterDiameter.Enabled)
                list.Add(BetweenStr(nameof(WorkOuterDiameter), nameof(WorkOuterDiameterMin), nameof(WorkOuterDiameterMax)));
            if (WorkTeethNum.Enabled)
                list.Add(BetweenStr(nameof(WorkTeethNum), nameof(WorkTeethNumMin), nameof(WorkTeethNumMax)));
            if (ToothWidth.Enabled)
                list.Add(BetweenStr(nameof(ToothWidth), nameof(ToothWidthMin), nameof(ToothWidthMax)));
            if (SecondToothWidth.Enabled)
                list.Add(BetweenStr(nameof(SecondToothWidth), nameof(SecondToothWidthMin), nameof(SecondToothWidthMax)));

            // The clauses carry no connectors; combining them is left to the caller.
            return list;
        }
    }
}
