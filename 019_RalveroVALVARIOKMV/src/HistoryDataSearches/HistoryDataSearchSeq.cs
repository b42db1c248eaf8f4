/*
 * Adapts the history search screen to IDataSearchSeq and stores per-search graph axis scales. New
 * pairs a DataSearchType with its MessageType and a fresh condition. NewEditorControl hands that
 * condition to an editor control, CheckConfig demands a complete date range, and CreateData runs
 * the search on an off-screen HistoryDataSearchForm and returns its Excel sheet as cells.
 * GraphScaleConfigs keeps X and Y scales in two dictionaries keyed from an AI alarm search
 * condition and persists both through IniFlow.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.DataSearchs;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;
using OfficeOpenXml;
using OfficeOpenXml.Drawing.Chart;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches;

/// <summary>
/// 履歴検索
/// </summary>
internal class HistoryDataSearchSeq : IDataSearchSeq, IDisposable {

    public DataSearchType SearchType { get; init; }

    private MessageType MessageType { get; init; }

    public ConfigBase Condition { get; private set; } = null!;
    ConfigBase IDataSearchSeq.Config => Condition;

    private HistoryDataSearchSeq() { }

    /// <summary>
    /// The constructor is private, so this factory is the only way to build an instance and
    /// SearchType, MessageType and Condition stay matched. An unsupported type throws from
    /// GetMessageTypeAndCondition.
    /// </summary>
    public static HistoryDataSearchSeq New(DataSearchType type) {
        var (messageType, condition) = GetMessageTypeAndCondition(type);
        return new HistoryDataSearchSeq() {
            SearchType = type,
            MessageType = messageType,
            Condition = condition,
        };
    }

    /// <summary>
    /// Each call returns a new condition object, which NewEditorControl also uses as the default to
    /// compare against.
    /// </summary>
    private static (MessageType messageType, ConfigBase condition) GetMessageTypeAndCondition(DataSearchType type) {
        return type switch {
            DataSearchType.取付支給取外し => (MessageType.Okuri, new AlarmSearchCondition()),
            DataSearchType.プロセス終了 => (MessageType.ProcessEnd, new ProcessEndSearchCondition()),
            DataSearchType.プロセス中断 => (MessageType.ProcessPause, new ProcessPauseSearchCondition()),
            DataSearchType.プロセス完了時 => (MessageType.ProcessStop, new ProcessStopSearchCondition()),
            DataSearchType.加工集計 => (MessageType.KakouSyuukei, new AggregateSearchCondition()),
            _ => throw new ArgumentOutOfRangeException(nameof(type), type, null),
        };
    }



    public ConfigCtlBase NewEditorControl() {
        // This is the serialized form of an untouched condition for this search type.
        var defaultConfig = GetMessageTypeAndCondition(SearchType).Item2.ToConfigString();

        // A condition still equal to the default is cleared before editing; an edited one is
        // passed on unchanged.
        if (Condition.ToConfigString() == defaultConfig) Condition.Clear();

        HistoryDataSearchConditionEditor ctl = new HistoryDataSearchConditionEditor();
        ctl.InitTypeAndCondition(MessageType, Condition);
        ctl.IsPlacedOnNonMainForm = true;
        // Condition is replaced with the object the control returns, so CheckConfig and CreateData
        // later read that object.
        Condition = ctl.GetCondition(MessageType);
        return ctl;
    }

    public void ValidateAll() {
        Condition.Validate();
    }

    /// <summary>
    /// Throws a message naming the search type unless Condition is the type New paired with
    /// SearchType and both FromDate and ToDate are set. Alarm and process-stop searches also need
    /// Valid. Example: a ProcessEndSearchCondition with ToDate left at default fails.
    /// </summary>
    private void CheckConfig() {
        var invalid = true;
        switch (SearchType) {
            case DataSearchType.取付支給取外し:
                if (Condition is AlarmSearchCondition c1 && c1.FromDate != default && c1.ToDate != default && c1.Valid)
                    invalid = false;
                break;
            case DataSearchType.プロセス終了:
                if (Condition is ProcessEndSearchCondition c2 && c2.FromDate != default && c2.ToDate != default)
                    invalid = false;
                break;
            case DataSearchType.プロセス中断:
                if (Condition is ProcessPauseSearchCondition c3 && c3.FromDate != default && c3.ToDate != default)
                    invalid = false;
                break;
            case DataSearchType.プロセス完了時:
                if (Condition is ProcessStopSearchCondition c4 && c4.FromDate != default && c4.ToDate != default && c4.Valid)
                    invalid = false;
                break;
            case DataSearchType.加工集計:
                if (Condition is AggregateSearchCondition c5 && c5.FromDate != default && c5.ToDate != default)
                    invalid = false;
                break;
            default:
                throw new ArgumentOutOfRangeException();
        }
        if (invalid) Program.ThrowException(ResStr(1).FormatStr(SearchType.Name()));
    }

    public List<CellInfo> CreateData() {
        // Checked first, so an incomplete condition fails before any form is created.
        CheckConfig();
        var ret = new List<CellInfo>();
        // The form is built on the main form's UI thread through Invoke, which returns only after
        // the search and sheet export finish. ret is assigned inside the callback and read
        // afterwards.
        Program.MainForm.Invoke(() => {
            using var frm = new HistoryDataSearchForm();
            frm.ResetConditions();
            frm.InitTypeAndCondition(this.MessageType, Condition);
            frm.Init(false);
            frm.MoveOutScreen();
            frm.Show();
            frm.BeginSearch();
            try {
                // The callback converts the sheet to CellInfo entries. If CreateExcelSheet throws,
                // finally still closes the form and ret stays an empty list.
                frm.CreateExcelSheet(sheet => {
                    ret = CellInfo.FromSheet(sheet);
                });
            } finally {
                frm.Close();
            }
        });
        return ret;
    }

    /// <summary>
    /// There is nothing to release here, because the form in CreateData is disposed by its using.
    /// </summary>
    public void Dispose() { }

    /// <summary>
    /// Looks up message number no in the HistoryDataSearchSeq resource section.
    /// </summary>
    private static string ResStr(int no) {
        return Program.ResStr.Get("HistoryDataSearchSeq", no);
    }
}

/// <summary>
/// Holds graph scales per search condition. Only non-auto scales are stored, so a missing key reads
/// back as auto-scale.
/// </summary>
public class GraphScaleConfigs : ConfigBase {
    private Dictionary<string, GraphScaleConfig> Xs { get; } = [];
    private Dictionary<string, GraphScaleConfig> Ys { get; } = [];

    /// <summary>
    /// Built fresh on each read or write, it maps the two dictionaries to entries named Xs and Ys.
    /// </summary>
    private IniFlow<GraphScaleConfigs> Flow {
        get {
            var ret = new IniFlow<GraphScaleConfigs>(this);
            ret.AddConfigDictionary(Xs, "Xs");
            ret.AddConfigDictionary(Ys, "Ys");
            return ret;
        }
    }
    protected override bool ReadInner(IniBase ini) => Flow.Read(ini);
    protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

    /// <summary>
    /// Returns null when no key can be built. Otherwise it returns the stored scale or a new
    /// auto-scale one, which is not added to Xs.
    /// </summary>
    public GraphScaleConfig? GetX(ConfigBase searchConfig) {
        string key = CreateKey(searchConfig);
        if (key.IsNullOrEmpty()) return null;
        GraphScaleConfig? ret = Xs.ValueOrDefault(key);
        if (ret is null) {
            ret = new GraphScaleConfig();
            ret.IsAutoScale = true;
        }
        return ret;
    }


    /// <summary>
    /// Setting auto-scale removes the key, which restores the default. Any other setting is stored
    /// as scaleConfig.Clone() rather than the caller's object.
    /// </summary>
    public void SetX(ConfigBase searchConfig, GraphScaleConfig scaleConfig) {
        string key = CreateKey(searchConfig);
        if (key.IsNullOrEmpty()) return;
        if (scaleConfig.IsAutoScale) {
            Xs.Remove(key);
        } else {
            Xs[key] = scaleConfig.Clone();
        }
    }


    /// <summary>
    /// Same rules as GetX, applied to Ys.
    /// </summary>
    public GraphScaleConfig? GetY(ConfigBase searchConfig) {
        string key = CreateKey(searchConfig);
        if (key.IsNullOrEmpty()) return null;
        GraphScaleConfig? ret = Ys.ValueOrDefault(key);
        if (ret is null) {
            ret = new GraphScaleConfig();
            ret.IsAutoScale = true;
        }
        return ret;
    }


    /// <summary>
    /// Same rules as SetX, applied to Ys.
    /// </summary>
    public void SetY(ConfigBase searchConfig, GraphScaleConfig scaleConfig) {
        string key = CreateKey(searchConfig);
        if (key.IsNullOrEmpty()) return;
        if (scaleConfig.IsAutoScale) {
            Ys.Remove(key);
        } else {
            Ys[key] = scaleConfig.Clone();
        }
    }

    /// <summary>
    /// Only an AiAlarmSearchCondition with the learning-result name filter enabled and a selected
    /// machine and name gets a key. The key joins MessageType.AiDefect, the first machine id and
    /// the first name with colons; for example, machine M1 and filter F1 give the AiDefect value,
    /// M1 and F1. Any other condition yields an empty key, which the getters and setters treat as
    /// having no stored scale.
    /// </summary>
    private string CreateKey(ConfigBase config) {
        if (config is AiAlarmSearchCondition c) {
            if (c.LearningResultNameFilterEnabled.Not()) return "";
            // The ! does not prevent null: an empty or null list leaves mcId null, which the next
            // line handles.
            string mcId = c.SelectedMcIdList?.FirstOrDefault()!;
            if (mcId == null) return "";
            string filterName = c.SelectedLearningResultNameList?.FirstOrDefault()!;
            if (filterName == null) return "";
            return $"{MessageType.AiDefect}:{mcId}:{filterName}";
        }
        return "";


    }
}
