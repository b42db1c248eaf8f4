/*
 * Holds the program evaluation settings: a list of scoring items, a feature block and per-category
 * weights, persisted through an INI-style flow and seeded by built-in defaults. Reading rebuilds
 * Items from the stored "Modes" list, one entry per item, and then lets each item load its own
 * section named "Items" plus its index. Writing goes the other way, first the list of modes and
 * then each item's section, followed by the Feature child section and the Weights dictionary.
 * CreateDefault picks a machine-specific item set, then replaces the category weights with fixed
 * values. Each item pairs a score expression over named placeholders with bilingual summary,
 * detail and keyword text.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero;
using Ralvero.Common;
using Ralvero.Common.Data;

namespace GalleVio.ProgramEvaluations
{
    /// <summary>
    /// プログラム評価の設定
    /// </summary>
    public class ProgramEvaluationConfig : ConfigBase
    {
        /// <summary>
        /// 各評価要素
        /// </summary>
        public List<ProgramEvaluationConfigItem> Items { get; } = [];
        /// <summary>
        /// 機能設定
        /// </summary>
        public ProgramEvaluationFeatureConfig Feature { get; } = new();
        /// <summary>
        /// 重み
        /// </summary>
        public Dictionary<ProgramEvaluationCategory, double> Weights { get; set; } = [];

        /// <summary>
        /// 処理の流れを取得します
        /// </summary>
        private IniFlow<ProgramEvaluationConfig> Flow
        {
            // A new IniFlow is built on every access, so ReadInner and WriteInner each run a
            // fresh, identical sequence of steps against the ini they are given.
            get
            {
                var ret = new IniFlow<ProgramEvaluationConfig>(this);

                // Reads the stored list of modes and recreates Items from it, one item per mode
                // via CreateConfig. This must come before the per-item step below, which walks
                // Items and would find nothing on a first read.
                ret.AddRead(() =>
                {
                    var modes = ret.Ini.GetValue("Modes", new List<ProgramEvaluationMode>());
                    Items.Clear();
                    Items.AddRange(modes.Select(x => x.CreateConfig()));
                });
                // Stores only each item's Mode under "Modes"; everything else about an item lives
                // in its own numbered section written by the next step.
                ret.AddWrite(() => ret.Ini.SetValue("Modes", Items.ToList(x => x.Mode)));
                // Registers each item under a section named "Items" plus its zero-based position,
                // so the first item uses "Items0". The order of Items therefore decides which
                // section each item reads and writes.
                ret.AddAction(() =>
                {
                    foreach (var (i, v) in Items.AndIndex())
                    {
                        ret.AddConfig(i, "Items" + v);
                    }
                });

                // The Feature object is created once with the config and never replaced, so it is
                // passed as the same instance for both reading and writing.
                ret.AddChildConfig(Feature, "Feature");

                // Weights is handed to the flow by its current instance; the next step may replace
                // the whole dictionary.
                ret.AddDictionary(Weights, "Weights");
                // Falls back to an equal weight of 0.25 for every category returned by GetAll when
                // nothing was loaded or the dictionary is empty. The new dictionary replaces the
                // instance that was given to AddDictionary above.
                ret.AddAction(() =>
                {
                    if (Weights.IsNullOrEmpty())
                    {
                        Weights = ProgramEvaluationCategoryMixIn.GetAll().ToDictionary(x => x, _ => 0.25);
                    }
                });

                return ret;
            }
        }
        /// <summary>
        /// Returns whatever the flow's Read reports, after the read, per-item and fallback steps
        /// set up in Flow.
        /// </summary>
        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }
        /// <summary>
        /// The all flag is passed straight to the flow's Write together with the ini.
        /// </summary>
        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }

        /// <summary>
        /// アイテムを取得します
        /// </summary>
        public ProgramEvaluationConfigItem this[int index]
        {
            // Indexes straight into Items, so an index outside 0 to Count-1 throws as any List
            // indexer does.
            get => Items[index];
        }

        /// <summary>
        /// 標準の設定を作成します
        /// </summary>
        public static ProgramEvaluationConfig CreateDefault(MachineMajorType majorType, bool isFanuc)
        {
            // The Mc case receives an already-built config, so CreateDefaultForMc and the Default
            // instance are evaluated on every call whatever majorType is; the Welder case passes a
            // method group. Any other machine type yields an empty config.
            var ret = majorType
                .Switch()
                .Case<ProgramEvaluationConfig>(MachineMajorType.Mc, CreateDefaultForMc(isFanuc))
                .Case(MachineMajorType.Welder, CreateDefaultForWelder)
                .Default(new ProgramEvaluationConfig())
                ;

            // 重み
            ret.Weights.Clear();
            // Category weights are cleared and set after the switch, so they are the same for
            // every machine type: 0.5 + 0.2 + 0.2 + 0.1 sums to 1.0.
            ret.Weights[ProgramEvaluationCategory.CycleTime] = 0.5;
            ret.Weights[ProgramEvaluationCategory.Prg] = 0.2;
            ret.Weights[ProgramEvaluationCategory.Feature] = 0.2;
            ret.Weights[ProgramEvaluationCategory.Comment] = 0.1;

            return ret;
        }
        /// <summary>
        /// 標準の設定をMC用で作成します
        /// </summary>
        private static ProgramEvaluationConfig CreateDefaultForMc(bool isFanuc)
        {
            // Item weights here add up per category: CycleTime 0.5 + 0.5, Prg 1, Comment 0.3 + 0.1
            // + 0.2 + 0.2 + 0.2, and Feature 0.4 + 0.3 + 0.2 plus 0.1 only when the FANUC item is
            // added.
            var ret = new ProgramEvaluationConfig();

            {
                // Score falls by 400 points per unit of the rate, so a ToolPotentialRate of 0.05
                // scores 100 - 20 = 80 and a rate of 0.25 scores 0. The Japanese detail formats
                // ToolPotential with three decimals while the English one uses one.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("69EABDCB-F5D6-4E25-A2B3-B1620082D820"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||切削条件||", "Cutting Condition"),
                    ScoreExpression = "100 - {ToolPotentialRate} * 400",
                    Detail = new("||工具改善ポテンシャル率 : {ToolPotentialPer:0.0}[%]" +
                        "    工具改善ポテンシャル : {ToolPotential:0.000}[min]||",
                        "Tool improvement potential rate : {ToolPotentialPer:0.0}[%]" +
                        "    Tool improvement potential : {ToolPotential:0.0}[min]"),
                    Weight = 0.5,
                };
                item.Keywords.Add(new("||工具改善ポテンシャル率||", "Tool improvement potential rate"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("DFA1580A-7BB5-49B6-8CFA-8AEA9A495A2E"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||最大連続自動時間||", "Maximum process time"),
                    ScoreExpression = "{MaximumProcessTimeRate} * 100",
                    Detail = new("||最大連続自動時間率 : {MaximumProcessTimePer:0.0}[%]||",
                        "Maximum process time rate : {MaximumProcessTimePer:0.0}[%]"),
                    Weight = 0.5,
                };
                item.Keywords.Add(new("||最大連続自動時間率||", "Maximum process time rate"));
                ret.Items.Add(item);
            }
            {
                // In the interpolated part the doubled braces produce a single {PauseCountPerHour}
                // placeholder. Up to one pause per hour scores 100; above it each extra pause
                // costs 30, so 2.0 per hour gives 100 - 30 = 70.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("3F9521A6-13ED-431B-9B10-419733908F4F"),
                    Category = ProgramEvaluationCategory.Prg,
                    Summary = new("||M0、M1指令数||", "M0, M1 Count"),
                    ScoreExpression = "If[{PauseCountPerHour}>1, " +
                    $"100 - ({{PauseCountPerHour}} - 1) * 30, 100]",
                    Weight = 1,
                };
                // Detail is assigned after the initializer because it reuses the Summary texts
                // already set on the item, one for each language.
                item.Detail = new("||" + item.Summary.Jp + " : {PauseCountPerHour:0.0}[回/h]||",
                    item.Summary.En + " : {PauseCountPerHour:0.0}[times/h]");
                item.Keywords.Add(new("||単位時間当たりM0、M1指令数||", "Number of M0 and M1 operation per hour"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("17987B27-978D-41E7-825A-049F995CEBA6"),
                    Category = ProgramEvaluationCategory.Feature,
                    Summary = new("||工具登録||", "Tool registration"),
                    ScoreExpression = "{ToolRegistrationRate} * 100",
                    Detail = new("||工具登録率 : {ToolRegistrationPer:0.0}[%]||",
                        "Tool registration rate : {ToolRegistrationPer:0.0}[%]"),
                    Weight = 0.4,
                };
                item.Keywords.Add(new("||工具登録率||", "Tool registration rate"));
                ret.Items.Add(item);
            }

            {
                // A single application is enough for full marks: any LoadEqualizeCount of 1 or
                // more scores 100, zero scores 0.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("8903BFC5-9C93-4173-B785-8831409521AB"),
                    Category = ProgramEvaluationCategory.Feature,
                    Summary = new("||切削抵抗一定化||", "Cutting force stabilized"),
                    ScoreExpression = "If[{LoadEqualizeCount}>=1, 100, 0]",
                    Detail = new("||切削抵抗一定化適用回数 : {LoadEqualizeCount}[回]||",
                        "Cutting force stabilized count : {LoadEqualizeCount}[times]"),
                    Weight = 0.3,
                };
                item.Keywords.Add(new("||切削抵抗一定化　適用有無||", "Application of cutting force stabilized"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("C29922B5-1FF4-4FA9-8F13-D8A61EC7854A"),
                    Category = ProgramEvaluationCategory.Feature,
                    Summary = new("||切屑分断制御||", "Cut chips into pieces"),
                    ScoreExpression = "If[{ChipFragPrgCount}>=1, 100, 0]",
                    Detail = new("||切屑分断適用回数 : {ChipFragPrgCount}[回]||",
                        "Cut chips into pieces count : {ChipFragPrgCount}[times]"),
                    Weight = 0.2,
                };
                item.Keywords.Add(new("||切屑分断制御　適用有無||", "Application of cut chips into pieces"));
                ret.Items.Add(item);
            }

            // This item is added only for FANUC controls, and it sits between the Feature and
            // Comment items, so the positions of all later items shift by one depending on
            // isFanuc.
            if (isFanuc)
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("B7D6FD4E-E2AA-4D10-B25F-3E1BE9F015B6"),
                    Category = ProgramEvaluationCategory.Feature,
                    Summary = new("||マクロ変数値取得(※FANUCのみ)||", "Macro variable acquisition(FANUC only)"),
                    ScoreExpression = "If[{ProcessEndSendMacroEnabled}, 100, 0]",
                    Detail = new("||工程完了時マクロ送信 : {ProcessEndSendMacroEnabledStrJp}||",
                        "Macro variable acquisition : {ProcessEndSendMacroEnabledStrEn}"),
                    Weight = 0.1,
                };
                item.Keywords.Add(new("||マクロ変数値取得||", "Macro variable acquisition"));
                ret.Items.Add(item);
            }

            {
                // PartNum is compared with an empty string inside the expression, so the score is
                // all or nothing: 0 when no part number was found, 100 otherwise.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("C94AE4F3-EC0D-475A-9E2A-3812059FCF87"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||品番コメント||", "Parts No. comment"),
                    ScoreExpression = "If[{PartNum}='', 0, 100]",
                    Detail = new("||品番コメント : {HasPartNumCommentStrJp}" +
                        "    品番 : {PartNum}||",
                        "Parts No. comment : {HasPartNumCommentStrEn}" +
                        "   Parts No. : {PartNum}"),
                    Weight = 0.3,
                };
                item.Keywords.Add(new("||品番コメント　有無||", "Parts No. comment Exists"));
                ret.Items.Add(item);
            }

            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("41FD2EE1-726A-4629-85C6-932E995341CE"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||品名コメント||", "Parts Name comment"),
                    ScoreExpression = "If[{PartsName}='', 0, 100]",
                    Detail = new("||品名コメント : {HasPartNameCommentStrJp}" +
                        "   品名 : {PartsName}||",
                        "Parts Name comment : {HasPartNameCommentStrEn}" +
                        "   Parts Name : {PartsName}"),
                    Weight = 0.1,
                };
                item.Keywords.Add(new("||品名コメント　有無||", "Parts Name comment Exists"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("A207742C-10BC-4A7F-8E10-966794A96D42"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||工程名コメント||", "Process Name comment"),
                    ScoreExpression = "If[{HasProcessComment}, 100, 0]",
                    Detail = new("||工程名コメント : {HasProcessCommentStrJp}" +
                        "   工程名 : {ProcessName}||",
                        "Process Name comment : {HasProcessCommentStrEn}" +
                        "   Process Name : {ProcessName}"),
                    Weight = 0.2,
                };
                item.Keywords.Add(new("||工程名コメント　有無||", "Process Name comment Exists"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("53D616B3-0C30-4F6D-990B-C9728AB13CFA"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||材質コメント||", "Material comment"),
                    ScoreExpression = "If[{Material}='', 0, 100]",
                    Detail = new("||材質コメント : {HasMaterialCommentStrJp}" +
                        "   材質 : {Material}||",
                        "Material comment : {HasMaterialCommentStrEn}" +
                        "   Material : {Material}"),
                    Weight = 0.2,
                };
                item.Keywords.Add(new("||材質コメント　有無||", "Material comment Exists"));
                ret.Items.Add(item);
            }
            {
                // The score is the entered rate scaled to 100, so comments on 3 of 4 pauses (rate
                // 0.75) score 75. The detail texts span three lines through embedded line breaks.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("7C4C7D68-C78C-4396-95A4-8A2B483EC2B9"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||停止要因コメント||", "Pause Reason comment"),
                    ScoreExpression = "{PauseReasonsEnteredRate} * 100",
                    Detail = new("||停止要因コメント入力率 : {PauseReasonsEnteredPer:0.0}[%]" +
                        "\n停止要因コメント入力個数 : {PauseReasonsEnteredCount}" +
                        "\n停止回数 : {PauseOperationCount}||",
                        "Pause Reason comments used rate : {PauseReasonsEnteredPer:0.0}[%]" +
                        "\nComments count: {PauseReasonsEnteredCount}" +
                        "\nPause count : {PauseOperationCount}"),
                    Weight = 0.2,
                };
                item.Keywords.Add(new("||停止要因コメント入力率||", "Pause Reason comments used rate"));
                ret.Items.Add(item);
            }

            // The returned config keeps Weights empty; CreateDefault fills them afterwards.
            return ret;
        }
        /// <summary>
        /// 標準の設定を溶接機用で作成します
        /// </summary>
        private static ProgramEvaluationConfig CreateDefaultForWelder()
        {
            // Item weights here also add up per category: CycleTime 0.5 + 0.05 + 0.15 + 0.15 +
            // 0.15 + 0, Prg 0.03 + 0.35 + 0.2 + 0.2 + 0.2 + 0.02 and Comment 0.6 + 0.02 + 0.12 +
            // 0.12 + 0.02 + 0 + 0.12, each giving 1.0. The Feature items take their weights from
            // the feature definitions.
            var ret = new ProgramEvaluationConfig();

            {
                // The penalty is 3 points per percent, so a PotentialWeldingPer of 10 scores 100 -
                // 30 = 70.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("3F576CF7-2EF0-4AAC-84E1-3F007DD03A15"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||溶接条件改善率||", "Welding potential rate"),
                    ScoreExpression = "100 - ({PotentialWeldingPer} * 3)",
                    Detail = new("||総溶接時間 : {WeldingMinutes:0.0}[min]" +
                        "\nポテンシャル溶接時間 : {PotentialWelding:0.0}[min]" +
                        "\n溶接条件改善率 : {PotentialWeldingPer:0.0}[%]||",
                        "Welding time : {WeldingMinutes:0.0}[min]" +
                        "\nWelding potential time : {PotentialWelding:0.0}[min]" +
                        "\nWelding potential rate : {PotentialWeldingPer:0.0}[%]"),
                    Weight = 0.5,
                };
                item.Keywords.Add(new("||溶接条件改善率||", "Welding potential rate"));
                ret.Items.Add(item);
            }
            {
                // Each planned stop costs 20 points: two stops score 60 and five stops score 0.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("FF8526F5-B15C-4458-9665-E86E314C0314"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||計画停止回数||", "Stop Count"),
                    ScoreExpression = "100 - {PlanStopCount} * 20",
                    Detail = new("||計画停止回数 : {PlanStopCount}[回]||",
                        "Stop Count : {PlanStopCount}[times]"),
                    Weight = 0.05,
                };
                item.Keywords.Add(new("||計画停止回数||", "Stop Count"));
                ret.Items.Add(item);
            }
            {
                // Detail is left unset in the initializer and built below from generated lines.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("E70F8E2E-6941-41E3-9D46-0F19C4335D47"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||エアカット改善率||", "Aircut"),
                    ScoreExpression = "100 - {PotentialAirCutRate} * 400",
                    Weight = 0.15,
                };
                item.Keywords.Add(new("||エアカット改善率||", "Aircut"));

                // Produces one detail line per index 1 to 4. The doubled braces leave placeholders
                // such as {AirCutTimePer1:0.0} and {AirCutMinutes1:0.0}, while no itself fills in
                // the F label and the placeholder suffix.
                var values = 1.To(4).ToList(no => new LanguageSet<string>(
                    $"||エアカットF{no}時間比率 : {{AirCutTimePer{no}:0.0}}[%] ({{AirCutMinutes{no}:0.0}}[min])||",
                    $"Aircut F{no} Time Rate : {{AirCutTimePer{no}:0.0}}[%] ({{AirCutMinutes{no}:0.0}}[min])"));
                // The potential line is appended last, after the four per-index lines.
                values.Add(new("||エアカット改善率 : {PotentialAirCutPer:0.0}[%]||",
                    "Aircut potential : {PotentialAirCutPer:0.0}[%]"));
                // Joins the lines separately per language with "\n", giving one multi-line
                // Japanese detail and one English detail.
                item.Detail = new(values.JoinStr("\n", x => x.Jp), values.JoinStr("\n", x => x.En));
                ret.Items.Add(item);
            }
            {
                // Scored only from PotentialSearch40Rate at 400 points per unit of rate; the four
                // range lines in the detail are shown for information and do not enter the score.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("138C2CF1-A452-4722-A154-3BB1FF8122E5"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||サーチ改善率||", "Search"),
                    ScoreExpression = "100 - {PotentialSearch40Rate} * 400",
                    Weight = 0.15,
                };
                item.Keywords.Add(new("||サーチ改善率||", "Search"));

                // Lists the four search ranges first and the potential line last, in that fixed
                // display order.
                var values = new List<LanguageSet<string>>()
                {
                    new("||サーチ0以上20未満 時間比率 : {Search0To20TimePer:0.0}[%] ({Search0To20Minutes:0.0}[min])||",
                        "Search 0 to 20 : {Search0To20TimePer:0.0}[%] ({Search0To20Minutes:0.0}[min])"),
                    new("||サーチ20以上40未満 時間比率 : {Search20To40TimePer:0.0}[%] ({Search20To40Minutes:0.0}[min])||",
                        "Search 20 to 40 : {Search20To40TimePer:0.0}[%] ({Search20To40Minutes:0.0}[min])"),
                    new("||サーチ40以上60未満 時間比率 : {Search40To60TimePer:0.0}[%] ({Search40To60Minutes:0.0}[min])||",
                        "Search 40 to 60 : {Search40To60TimePer:0.0}[%] ({Search40To60Minutes:0.0}[min])"),
                    new("||サーチ60以上 時間比率 : {Search60TimePer:0.0}[%] ({Search60Minutes:0.0}[min])||",
                        "Search 60 - : {Search60TimePer:0.0}[%] ({Search60Minutes:0.0}[min])"),
                    new("||サーチ改善率 : {PotentialSearch40Per:0.0}[%]||",
                        "Search potential : {PotentialSearch40Per:0.0}[%]"),
                };
                item.Detail = new(values.JoinStr("\n", x => x.Jp), values.JoinStr("\n", x => x.En));
                ret.Items.Add(item);
            }
            {
                // Uses the same 400-points-per-unit penalty as the aircut and search items, so a
                // rate of 0.1 scores 60.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("85175260-7433-46FC-8F02-AE27E6248210"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||ポジショナ並列改善率||", "Positioner parallel"),
                    ScoreExpression = "100 - {PotentialPositionerParallelRate} * 400",
                    Detail = new("||ポジショナ並列改善率 : {PotentialPositionerParallelPer:0.0}[%]||",
                        "Positioner parallel rate : {PotentialPositionerParallelPer:0.0}[%]"),
                    Weight = 0.15,
                };
                item.Keywords.Add(new("||ポジショナ並列改善率||", "Positioner parallel"));
                ret.Items.Add(item);
            }
            {
                // Its weight of 0 keeps the item in the list and the report while it adds nothing
                // to the CycleTime category.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("02FE8DB7-5EA6-4568-8FD3-5E639FC8A22C"),
                    Category = ProgramEvaluationCategory.CycleTime,
                    Summary = new("||最大連続自動時間||", "Maximum process time"),
                    ScoreExpression = "{MaximumProcessTimeRate} * 100",
                    Detail = new("||最大連続自動時間率 : {MaximumProcessTimePer:0.0}[%]||",
                        "Maximum process time rate : {MaximumProcessTimePer:0.0}[%]"),
                    Weight = 0,
                };
                item.Keywords.Add(new("||最大連続自動時間率||", "Maximum process time rate"));
                ret.Items.Add(item);
            }
            {
                // Only commands beyond 50 count, in blocks of 4, each block costing 100/3 points.
                // With 58 used commands Max gives 8, dividing by 4 gives 2, and the score drops by
                // two such steps.
                var item = new ProgramEvaluationConfigItemOfWeldingConditionCount()
                {
                    Id = new Guid("293142F4-0322-4A16-97DF-4E8D953D6B94"),
                    Category = ProgramEvaluationCategory.Prg,
                    Summary = new("||溶接命令数||", "Welding Condition Count"),
                    ScoreExpression = "100 - ToInt[Max[({UsedCount} - 50), 0] / 4] * (100 / 3)",
                    Detail = new("||溶接命令の個数 : {Count}" +
                        "\n使用された溶接命令の個数 : {UsedCount}||",
                        "Welding Condition Count : {Count}" +
                        "\nUsed Welding Condition Count : {UsedCount}"),
                    Weight = 0.03,
                };
                ret.Items.Add(item);
            }
            {
                // Each matched line costs 6 of 35 points: no matches score 100, and 5 matches
                // score (35 - 30) / 35 * 100, about 14.3.
                var item = new ProgramEvaluationConfigItemOfJobCount()
                {
                    Id = new Guid("D7EF9899-EE03-48F2-B5D0-305E6C628DD4"),
                    Category = ProgramEvaluationCategory.Prg,
                    Summary = new("||B角 危険姿勢||", "B angle danger position"),
                    Detail = new("||B角 危険姿勢の使用箇所 : {Count0}   {RowStrs0}||",
                        "B angle danger position : {Count0}   {RowStrs0}"),
                    ScoreExpression = "(35 - {Count0} * 6) / 35 * 100",
                    Weight = 0.35,
                };
                item.Keywords.Add(new("||B -90.00||"));

                // Count0 and RowStrs0 in the detail and score refer to this first and only job
                // count config.
                var config = new ProgramEvaluationJobCountConfig("|| B -90.00||");
                config.IsExcludeTalvoLin = true;
                item.Items.Add(config);

                ret.Items.Add(item);
            }
            {
                // The three lowest speed bands cost 300, 200 and 100 points per share of total
                // time; F4 time costs nothing. With Time 10 and Time0 1 the score is 100 - 30 =
                // 70, and a Time of zero or less scores 100.
                var item = new ProgramEvaluationConfigItemOfJobCount()
                {
                    Id = new Guid("AB1B9D0D-8DFE-4A4C-985D-5D3A4F9570FD"),
                    Category = ProgramEvaluationCategory.Prg,
                    Summary = new("||各軸F速度指令数||", "F Speed Count for each axis"),
                    ScoreExpression = "If[{Time}<=0, 100, 100 - {Time0}/{Time}*300 - {Time1}/{Time}*200 - {Time2}/{Time}*100]",
                    Weight = 0.2,
                };
                item.Keywords.Add(new("||各軸||"));

                var values = new List<LanguageSet<string>>();
                // As in the Flow loop, the first tuple element is the value and the second the
                // zero-based index, so i runs over 1 to 4 for the F label and no over 0 to 3 for
                // the Time and RowStrs placeholders.
                foreach (var (i, no) in 1.To(4).AndIndex())
                {
                    item.Keywords.Add(new($"||速度 F{i}||"));
                    var detail = new LanguageSet<string>($"||速度F{i}の使用時間 : {{Time{no}:0.0}}[min]||",
                        $"Speed F{i} Time : {{Time{no}:0.0}}[min]");
                    // F4 is the only band whose detail line leaves out the matched row list.
                    if (i != 4) detail = new(detail.Jp + $"   {{RowStrs{no}}}", detail.En + $"   {{RowStrs{no}}}");
                    values.Add(detail);

                    // One pattern per speed band; the order in which configs are added decides
                    // which TimeN placeholder each band fills.
                    var config = new ProgramEvaluationJobCountConfig($"||各軸 .* 速度 F{i} ||");
                    config.IsExcludeTalvoLin = true;
                    config.CanCalcTime = true;
                    item.Items.Add(config);
                }
                item.Detail = new(values.JoinStr("\n", x => x.Jp), values.JoinStr("\n", x => x.En));
                ret.Items.Add(item);
            }
            {
                // Scored the same way as the per-axis speed item, only over the linear patterns
                // added below.
                var item = new ProgramEvaluationConfigItemOfJobCount()
                {
                    Id = new Guid("2A8A9941-F130-4DF0-9D4B-860A9F1C1775"),
                    Category = ProgramEvaluationCategory.Prg,
                    Summary = new("||直線F速度指令数||", "F Speed Count for linear"),
                    ScoreExpression = "If[{Time}<=0, 100, 100 - {Time0}/{Time}*300 - {Time1}/{Time}*200 - {Time2}/{Time}*100]",
                    Weight = 0.2,
                };
                item.Keywords.Add(new("||直線||"));

                var values = new List<LanguageSet<string>>();
                // Same loop as the per-axis item with the tuple names swapped: no is the 1-to-4
                // value used for the F label, i the zero-based placeholder index.
                foreach (var (no, i) in 1.To(4).AndIndex())
                {
                    item.Keywords.Add(new($"||速度 F{no}||"));
                    var detail = new LanguageSet<string>($"||速度F{no}の使用時間 : {{Time{i}:0.0}}[min]||",
                        $"Speed F{no} Time : {{Time{i}:0.0}}[min]");
                    if (no != 4) detail = new(detail.Jp + $"   {{RowStrs{i}}}", detail.En + $"   {{RowStrs{i}}}");
                    values.Add(detail);

                    var config = new ProgramEvaluationJobCountConfig($"||直線 .* 速度 F{no} ||");
                    config.IsExcludeTalvoLin = true;
                    config.CanCalcTime = true;
                    item.Items.Add(config);
                }
                item.Detail = new(values.JoinStr("\n", x => x.Jp), values.JoinStr("\n", x => x.En));
                ret.Items.Add(item);
            }
            {
                // Count0 is the number of speeds of 40 or more and Count1 the number below. The
                // score is the share of fast ones, so 3 fast and 1 slow give 75; with no matches
                // at all it scores 100.
                var item = new ProgramEvaluationConfigItemOfJobCount()
                {
                    Id = new Guid("AACB9ED9-2615-4D49-B4E2-E905D6F27117"),
                    Category = ProgramEvaluationCategory.Prg,
                    Summary = new("||サーチ速度||", "Search Speed"),
                    ScoreExpression = "If[{Count0}+{Count1}<=0,100,100*{Count0}/({Count0}+{Count1})]",
                    Weight = 0.2,
                };
                item.Keywords.Add(new("||ｻｰﾁ速度||"));

                // Both configs use the same pattern, which captures the numeric speed in group 1;
                // they differ only in the bound set on that value.
                item.Items.Add(new ProgramEvaluationJobCountConfig(@"||ｻｰﾁ速度 ([0-9\.]+) ||")
                { Value1Min = 40 });
                // The upper bound of 39.99 splits the values against the lower bound of 40 used by
                // the config above.
                item.Items.Add(new ProgramEvaluationJobCountConfig(@"||ｻｰﾁ速度 ([0-9\.]+) ||")
                { Value1Max = 39.99 });

                // The matched rows are listed only for the slower speeds, through RowStrs1.
                item.Detail = new("||サーチ速度(40以上)の使用箇所 : {Count0}" +
                    "\nサーチ速度(40未満)の使用箇所 : {Count1}   {RowStrs1}||",
                    "Search Speed(40 or more) : {Count0}" +
                    "\nSearch Speed(less than 40) : {Count1}   {RowStrs1}");

                ret.Items.Add(item);
            }

            {
                // ScoreExpression, Weight and Detail are filled in below once the job count config
                // exists.
                var item = new ProgramEvaluationConfigItemOfJobCount()
                {
                    Id = new Guid("913FA6B0-273B-46DC-9818-3569EE60846C"),
                    Category = ProgramEvaluationCategory.Prg,
                    Summary = new("||指令座標位置の整理||", "Organizing position"),
                };
                item.Keywords.Add(new("||指令座標位置の整理||", "Organizing position"));

                // After RemoveBracket, the "|"-separated names are wrapped into a regex
                // alternation anchored at the start and followed by a space, so a line matches
                // only when it begins with one of those command names.
                var names = "||直線|ＥＸ直線|円弧２|円弧３|ＥＸ円弧２|ＥＸ円弧３|ＥＸ各軸|各軸||".RemoveBracket("||");
                var pattern = "^(" + names + ") ";
                {
                    var config = new ProgramEvaluationJobCountConfig(pattern);
                    config.IsUnorganizedOnly = true;
                    item.Items.Add(config);

                    item.Detail = new("||整理されていない個数 : {Count0}   {RowStrs0}||",
                        "Unorganized count : {Count0}   {RowStrs0}");
                    // The score drops by 50 for each full 50 unorganized lines, so 49 lines still
                    // score 100, 50 lines score 50 and 100 lines score 0.
                    item.ScoreExpression = "100 - ToInt[{Count0}/50]*50";
                    item.Weight = 0.02;

                    ret.Items.Add(item);
                }

                // Adds one Feature-category item per value returned by GetAll, with all texts,
                // patterns, score and weight taken from the feature helper.
                foreach (var feature in ProgramEvaluationFeatureMixIn.GetAll())
                {
                    var current = new ProgramEvaluationConfigItemOfJobCount();
                    // Every feature Id comes from the same base Guid offset by the feature's
                    // integer value; the result is formatted with "N" and parsed back into a Guid.
                    current.Id = new(new Guid("D1F93062-D5DB-4FDA-9929-C1245ABFDE4F").Offset(feature.ToInt()).ToString("N"));
                    current.Category = ProgramEvaluationCategory.Feature;
                    current.Feature = feature;
                    current.Summary = new LanguageSet<string>(
                        ProgramEvaluationFeatureMixIn.Name(feature, "JP"), ProgramEvaluationFeatureMixIn.Name(feature, "EN"));

                    // Each pattern keyword is wrapped as a single-text LanguageSet, as with the
                    // other keyword-only entries.
                    current.Keywords.AddRange(ProgramEvaluationFeatureMixIn.PatternKeywords(feature).ToList(x => new LanguageSet<string>(x)));
                    current.Items.AddRange(ProgramEvaluationFeatureMixIn.CreateJobCountConfigs(feature));
                    current.Detail = ProgramEvaluationFeatureMixIn.Detail(feature);
                    current.ScoreExpression = ProgramEvaluationFeatureMixIn.ScoreExpression(feature);
                    current.Weight = ProgramEvaluationFeatureMixIn.Weight(feature);

                    ret.Items.Add(current);
                }
            }
            {
                // This weight of 0.6 makes the part name the largest share of the welder Comment
                // category.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("51879547-4B82-47A6-AF8F-EFAB8ABDBBC4"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||品名の登録 有無||", "Parts Name Exists"),
                    ScoreExpression = "If[{PartsName}='', 0, 100]",
                    Detail = new("||品名 : {PartsName}||",
                        "Parts Name : {PartsName}"),
                    Weight = 0.6,
                };
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("11F75705-6F1C-4A5C-A9BF-EBDB731D74F0"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||工程名の登録 有無||", "Process Name Exists"),
                    ScoreExpression = "If[{ProcessName}='', 0, 100]",
                    Detail = new("||工程名 : {ProcessName}||",
                        "Process Name : {ProcessName}"),
                    Weight = 0.02,
                };
                ret.Items.Add(item);
            }
            {
                // Presence is all or nothing: one or more registrations score 100, none scores 0.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("A50E9E34-44A3-4E86-849A-9AAA4DCB6790"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||ワイヤカット登録 有無||", "Wire Cut Exists"),
                    Detail = new("||ワイヤカット : {WireCutCount}||",
                        "Wire Cut : {WireCutCount}"),
                    ScoreExpression = "If[{WireCutCount}>=1,100,0]",
                    Weight = 0.12,
                };
                item.Keywords.Add(new("||TALVOLIN 機能[WireCut]||"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("794F17F2-4E45-44F6-B055-4FC3CF6246E7"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||ノズル清掃登録 有無||", "Cleaner Exists"),
                    Detail = new("||ノズル清掃 : {CleanerCount}||",
                        "Cleaner : {CleanerCount}"),
                    ScoreExpression = "If[{CleanerCount}>=1,100,0]",
                    Weight = 0.12,
                };
                item.Keywords.Add(new("||TALVOLIN 機能[Cleaner]||"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("AA7D4D47-5359-4256-B8B5-0B55DC38133A"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||チップ交換 登録 有無||", "Tip Change Exists"),
                    Detail = new("||チップ交換 : {TipChangeCount}||",
                        "Tip Change : {TipChangeCount}"),
                    ScoreExpression = "If[{TipChangeCount}>=1,100,0]",
                    Weight = 0.02,
                };
                item.Keywords.Add(new("||TALVOLIN 機能[TipChange]||"));
                ret.Items.Add(item);
            }
            {
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("AAEDF31D-9DF8-4094-ADEA-67B1E10ACFEF"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||ガスチェック登録 有無||", "Gas Check Exists"),
                    Detail = new("||ガスチェック : {GasCheckCount}||",
                        "Gas Check : {GasCheckCount}"),
                    ScoreExpression = "If[{GasCheckCount}>=1,100,0]",
                    Weight = 0,
                };
                item.Keywords.Add(new("||TALVOLIN 機能[GasCheck]||"));
                ret.Items.Add(item);
            }
            {
                // Unlike the other presence checks this one scales with the count: 3 retries give
                // 3 * 4 / 12 * 100 = 100 and 1 retry gives about 33.
                var item = new ProgramEvaluationConfigItemOfInfo()
                {
                    Id = new Guid("D08DE2DC-CB0A-4C9F-8F43-D6C4CCDF5E0D"),
                    Category = ProgramEvaluationCategory.Comment,
                    Summary = new("||リトライ登録 有無||", "Retry Exists"),
                    Detail = new("||リトライ登録 : {RetryCount}||",
                        "Retry : {RetryCount}"),
                    ScoreExpression = "{RetryCount}*4 / 12 * 100",
                    Weight = 0.12,
                };
                item.Keywords.Add(new("||TALVOLIN 機能[Retry***]||"));
                ret.Items.Add(item);
            }

            // As with the MC set, Weights is still empty here and is set by CreateDefault.
            return ret;
        }
    }
}
