namespace Ralvero.VALVARIO.KMV.Configs;

using global::Ralvero.Common.Data;

using Ralvero.Common.UI;

/// <summary>
/// タイムスタディ検索条件
/// </summary>
public class TimeStudyConfig : ConfigBase
{
    /// <summary>
    /// しきい値(N)
    /// 切削時圧力値のしきい値
    /// デフォルト:100.0
    /// </summary>
    public float AirCutCutForce { get; set; }

    /// <summary>
    /// 上書き情報フィルタが有効か
    /// </summary>
    public bool OverrideFilterEnabled { get; set; }

    /// <summary>
    /// 切削時圧力値の範囲情報
    /// </summary>
    public Range<float> CutForceRange => new(-1, 1000000000, 0.0001f);

    /// <summary>
    /// 読み込み
    /// </summary>
    /// <param name="ini"></param>
    /// <returns></returns>
    protected override bool ReadInner(IniBase ini)
    {
        // しきい値
        AirCutCutForce = ini.GetValue("AirCutCutForce", 100.0f);

        // A missing key leaves the override filter off.
        OverrideFilterEnabled = ini.GetValue("OverrideFilterEnabled", false);

        // Reading always succeeds. AirCutCutForce is taken unchecked, and only Validate keeps it
        // within -1 to 1000000000.
        return true;
    }

    /// <summary>
    /// 書き込み
    /// </summary>
    /// <param name="ini"></param>
    /// <param name="all"></param>
    /// <returns></returns>
    protected override bool WriteInner(IniBase ini,bool all)
    {
        // しきい値
        ini.SetValue("AirCutCutForce", AirCutCutForce);

        // 上書き情報フィルタが有効か
        ini.SetValue("OverrideFilterEnabled", OverrideFilterEnabled);
        // Keys must match those read in ReadInner, or saved values revert to their defaults on the
        // next read.
        return true;
    }

    /// <summary>
    /// 検証
    /// </summary>
    public override void Validate()
    {
        // 切削時圧力値の範囲情報
        AirCutCutForce = CutForceRange.ValidateValue(AirCutCutForce);
    }

    /// <summary>
    /// 複数選択画面系のデフォルトファイルパス
    /// </summary>
    protected override string DefaultFilePath => "";
}
