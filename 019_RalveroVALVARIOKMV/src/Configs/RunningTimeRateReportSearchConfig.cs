/*
 * Holds the report search conditions (selected machine IDs, displayed columns, sort column and
 * direction) and moves them to and from an INI store through the ConfigBase read and write
 * overrides. Each list is saved as one comma-joined string and split back into a list on read, so
 * the keys written here must match the keys read. Validate applies no checks.
 */
namespace Ralvero.VALVARIO.KMV.Configs;

using System;
using System.Collections.Generic;
using System.Linq;

using global::Ralvero.Common.Data;

/// <summary>
/// 稼働率レポート検索条件
/// </summary>
public class RunningTimeRateReportSearchConfig : ConfigBase
{
    /// <summary>
    /// 選択機械リスト
    /// </summary>
    public List<string> SelectedMcIdList { get; set; } = [];

    /// <summary>
    /// 稼動項目リスト
    /// </summary>
    public List<string> DisplayColumnList { get; set; } = [];

    /// <summary>
    /// ソート列名
    /// </summary>
    public string SortColumn { get; set; } = "";

    /// <summary>
    /// 昇順/降順
    /// </summary>
    public bool Acending { get; set; }

    /// <summary>
    /// 読み込み
    /// </summary>
    /// <param name="ini"></param>
    /// <returns></returns>
    protected override bool ReadInner(IniBase ini)
    {
        var mcIdListStr = ini.GetValue("SelectedMcIdList", "");
        // A null value becomes an empty string, and empty entries are dropped, so an empty stored
        // value gives an empty list and "A,,B" gives ["A","B"]; IDs must not contain commas to
        // round-trip.
        SelectedMcIdList = (mcIdListStr ?? "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).ToList();

        var displayColumnListStr = ini.GetValue("DisplayColumnList", "");
        DisplayColumnList = (displayColumnListStr ?? "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).ToList();

        // If the key is absent, sorting falls back to the McId column name, in descending order
        // because the sort flag defaults to false.
        SortColumn = ini.GetValue("SortColumn", nameof(RunningTimeRateModel.McId));
        Acending = ini.GetValue("Acending", false);

        return true;
    }

    /// <summary>
    /// 書き込み
    /// </summary>
    /// <param name="ini"></param>
    /// <param name="all"></param>
    /// <returns></returns>
    protected override bool WriteInner(IniBase ini, bool all)
    {
        // These are the same comma-joined keys that ReadInner splits.
        ini.SetValue("SelectedMcIdList", SelectedMcIdList.JoinStr(","));
        ini.SetValue("DisplayColumnList", DisplayColumnList.JoinStr(","));
        ini.SetValue("SortColumn", SortColumn);
        ini.SetValue("Acending", Acending);
        return true;
    }

    /// <summary>
    /// 検証
    /// </summary>
    public override void Validate()
    {
    }

    /// <summary>
    /// 複数選択画面系のデフォルトファイルパス
    /// </summary>
    protected override string DefaultFilePath => "";
}
