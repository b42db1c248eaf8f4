/*
 * Holds the history search dashboard's settings: one search condition per requested message type,
 * plus column visibility, user values and graph settings. The constructor keeps only the
 * conditions for the requested types. Flow writes and reads each condition under an INI section
 * named after its type and adds the three child configs under fixed names, and Validate cascades
 * to every part.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMLib.Helpers;
using GalleVio.AzureDb;
using GalleVio.AzureDb.SearchConditions;

namespace Ralvero.VALVARIO.KMV.HistoryDataSearches;

/// <summary>
/// 履歴検索グラフ設定
/// </summary>
public class HistorySearchDashboardConfig : ConfigBase {



    /// <summary>
    /// 検索条件
    /// </summary>
    public Dictionary<MessageType, ConfigBase> Conditions { get; } = [];


    /// <summary>
    /// 列表示
    /// </summary>
    public ColumnVisibilityConfig ColumnVisibilityConfig { get; } = new();

    /// <summary>
    /// ユーザー設定（履歴保存）
    /// </summary>
    public AppValuesConfig AppValues { get; } = new();

    /// <summary>
    /// グラフの設定
    /// </summary>
    public HistoryDataSearchGraphConfig GraphConfig { get; } = new();

    /// <summary>
    /// Example: messageTypes holding only ProcessEnd leaves a single ProcessEnd entry. Clear runs
    /// only after Conditions is filled.
    /// </summary>
    public HistorySearchDashboardConfig(IList<MessageType> messageTypes) {
        Conditions = HistoryDataSearchHelper.GetAllConditions()
            .Where(x => messageTypes.Contains(x.Key))
            .ToDictionary();
        Clear();
    }



    private IniFlow<HistorySearchDashboardConfig> Flow {
        get {
            var ret = new IniFlow<HistorySearchDashboardConfig>(this);
            ret.AddWrite(() => {
                IniBase ini = ret.Ini;
                // Sections are named by the type's ToString, so a read must see the same types to
                // find each section. A type absent from Conditions is neither written nor read.
                foreach (var (type, config) in Conditions) {
                    ini.Section = type.ToString();
                    config.Write(ini, true);
                }
            });
            ret.AddRead(() => {
                IniBase ini = ret.Ini;
                foreach (var (type, config) in Conditions) {
                    ini.Section = type.ToString();
                    config.Read(ini);
                }
            });
            ret.AddChildConfig(ColumnVisibilityConfig, "ColumnVisibilityConfig");
            ret.AddChildConfig(AppValues, "AppValues");
            ret.AddChildConfig(GraphConfig, "GraphConfig");
            return ret;
        }
    }


    /// <summary>
    /// Validates every condition first, then the three child configs.
    /// </summary>
    public override void Validate() {
        Conditions.ForEach((_, v) => v.Validate());
        ColumnVisibilityConfig.Validate();
        AppValues.Validate();
        GraphConfig.Validate();
    }

    protected override bool ReadInner(IniBase ini) {
        return Flow.Read(ini);
    }

    protected override bool WriteInner(IniBase ini, bool all) {
        return Flow.Write(ini, all);
    }
}
