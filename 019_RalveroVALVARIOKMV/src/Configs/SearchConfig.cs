namespace Ralvero.VALVARIO.KMV.Configs;

using Ralvero.Common.Data;

/// <summary>
/// 検索条件設定
/// </summary>
public class SearchConfig : ConfigBase
{
    /// <summary>
    /// 検索結果最大表示件数
    /// </summary>
    public int MaxDisplayRowNum { get; set; }

    /// <summary>
    /// 検索結果最大表示件数の範囲情報
    /// </summary>
    public Range<int> MaxDisplayRowNumRange => new(2, 5000, 1);

    /// <summary>
    /// 読み込み
    /// </summary>
    /// <param name="ini"></param>
    /// <returns></returns>
    protected override bool ReadInner(IniBase ini)
    {
        // 検索結果最大表示件数
        MaxDisplayRowNum = ini.GetValue("MaxDisplayRowNum", 1000);
        // Reading always reports success, and a missing key gives 1000.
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
        // 検索結果最大表示件数
        ini.SetValue("MaxDisplayRowNum", MaxDisplayRowNum);
        return true;
    }

    /// <summary>
    /// 検証
    /// </summary>
    public override void Validate()
    {
        // ReadInner takes the stored number unchecked, so this is what keeps it within 2 to 5000;
        // the default of 1000 already lies inside.
        MaxDisplayRowNum = MaxDisplayRowNumRange.ValidateValue(MaxDisplayRowNum);
    }

    /// <summary>
    /// 複数選択画面系のデフォルトファイルパス
    /// </summary>
    protected override string DefaultFilePath => "";
}
