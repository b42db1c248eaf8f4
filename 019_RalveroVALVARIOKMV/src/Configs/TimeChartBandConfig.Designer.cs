namespace Ralvero.VALVARIO.KMV.Configs;

using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Linq.Expressions;
using System.Windows.Forms;

using global::Ralvero.Common.Data;
using global::GalleVio.AzureDb;

using global::Ralvero.VALVARIO.KMLib;
using global::Ralvero.VALVARIO.KMLib.LoggerLib;

public class TimeChartBandConfig : ConfigBase
{
    public List<TimeChartBandItemConfig> Items { get; } = [];

    IniFlow<TimeChartBandConfig> Flow
    {
        get
        {
            var f = new IniFlow<TimeChartBandConfig>(this);
            f.AddConfigList(Items, "Items");
            return f;
        }
    }

    protected override bool ReadInner(IniBase ini)
    {
        return Flow.Read(ini);
    }
    protected override bool WriteInner(IniBase ini, bool all)
    {
        return Flow.Write(ini, all);
    }

    public override void Validate()
    {
        Items.Resize(10, () => new());
        foreach (var i in Items)
        {
            i.Validate();
        }
    }
}

public class TimeChartBandItemConfig : ConfigBase
{
    public bool Use { get; set; }
    public TimeSpan StartTime { get; set; }
    public TimeSpan EndTime { get; set; }
    public Color Color { get; set; } = Color.Pink;

    public TimeChartBandItemConfig()
    {
        Clear();
    }

    IniFlow<TimeChartBandItemConfig> Flow
    {
        get
        {
            var f = new IniFlow<TimeChartBandItemConfig>(this);
            f.Add(x => x.Use, false);
            f.Add(x => x.StartTime, 12.Hour());
            f.Add(x => x.EndTime, 13.Hour());
            f.Add(x => x.Color, Color.Pink);
            return f;
        }
    }
    protected override bool ReadInner(IniBase ini)
    {
        return Flow.Read(ini);
    }
    protected override bool WriteInner(IniBase ini, bool all)
    {
        return Flow.Write(ini, all);
    }
    public string StartTimeStr
    {
        get => StartTime.ToHHMM(false);
        set => StartTime = StrToTimeSpan(value);
    }
    public string EndTimeStr
    {
        get => EndTime.ToHHMM(false);
        set => EndTime = StrToTimeSpan(value);
    }
    private TimeSpan StrToTimeSpan(string? str)
    {
        if (str == null) return 0.Day();
        if (str.Contains(":")) return str.ToTimeSpan();
        return str.ToDbl().Hour();
    }

    public override void Validate()
    {
        StartTime = StartTime.ToBetween(0.Day(), 1.Day());
        EndTime = EndTime.ToBetween(0.Day(), 1.Day());
    }
}
