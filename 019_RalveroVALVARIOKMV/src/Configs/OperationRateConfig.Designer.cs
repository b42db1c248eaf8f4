namespace Ralvero.VALVARIO.KMV.Configs;

using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Windows.Forms;

using global::GalleVio.AzureDb;
using global::GalleVio.OperationRates;

using global::Ralvero.Common.Data;
using global::Ralvero.Common.UI;

using global::Ralvero.VALVARIO.KMLib;
using global::Ralvero.VALVARIO.KMLib.LoggerLib;

public class OperationRateConfig : ConfigBase
{
    public bool UseLocalConfig { get; set; } = false;
    // このconfigでは、DBの閾値情報(例：バケットの積み込み時間が何秒までをTakeTimeとしているか)を修正でき、それにあわせた集計データ(run10min)表示ができます。
    // 修正したい場合は、このdictionaryを改変したのち、UseLocalConfig = true にして保存し、KMVを再起動してください。
    // ただし、データベースには登録できないので、データ集計は、KOM-MICSで再集計しないと反映されません。
    public Dictionary<OperationRateValueType, OperationRateThreshold> LocalThresholds { get; } = [];

    public OperationRateConfig()
    {
        IDictionaryMixIn.Initialize(LocalThresholds, OperationRateValueTypeMixIn.GetAll(), x => new());
    }

    private IniFlow<OperationRateConfig> CreateFlow()
    {
        var f = new IniFlow<OperationRateConfig>(this);
        f.Add(x => x.UseLocalConfig, false);
        f.AddRead(() =>
        {
            LocalThresholds.Clear();
            IDictionaryMixIn.Initialize(LocalThresholds, OperationRateValueTypeMixIn.GetAll(), x => new());
            foreach (var key in LocalThresholds.Keys.ToList())
            {
                LocalThresholds[key].ReadChild(f.Ini, key.ToString());
            }
        });
        f.AddWrite(() =>
        {
            foreach (var key in LocalThresholds.Keys.ToList())
            {
                LocalThresholds[key].WriteChild(f.Ini, f.All, key.ToString());
            }
        });
        return f;
    }

    protected override bool ReadInner(IniBase ini)
    {
        return CreateFlow().Read(ini);
    }

    protected override bool WriteInner(IniBase ini, bool all)
    {
        return CreateFlow().Write(ini, all);
    }
}
