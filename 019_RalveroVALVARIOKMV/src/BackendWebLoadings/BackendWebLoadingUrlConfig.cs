/*
 * One background-loading URL and the time it was last added, stored in an INI section. Value is
 * written through Encrypto and decrypted on read, while UpdateDate is kept as a plain field
 * defaulting to now.
 */
using Ralvero.Common.Data;
using System;
using System.Linq.Expressions;

namespace Ralvero.VALVARIO.KMV.BackendWebLoadings
{
public class BackendWebLoadingUrlConfig : ConfigBase
{
    public string Value { get; set; }
    public DateTime UpdateDate { get; set; } = DateTime.Now;
    public BackendWebLoadingUrlConfig() : this("") { }
    public BackendWebLoadingUrlConfig(string url) { Value = url; }
    private IniFlow<BackendWebLoadingUrlConfig> Flow { get {
        var ret = new IniFlow<BackendWebLoadingUrlConfig>(this);
        ret.AddRead(()=>{
            Value = ret.Ini.GetValue<string>("Value", "");
            // An empty or missing value is left as is rather than passed to Decrypto.
            if(!Value.IsNullOrEmpty()) { Value = Value.Decrypto(); }
        });
        ret.AddWrite(()=>{
            ret.Ini.SetValue("Value", Value.Encrypto());
        });
        // An entry read without UpdateDate gets the current time, so it counts as fresh for the
        // next 30-day pruning.
        ret.Add((BackendWebLoadingUrlConfig x)=>x.UpdateDate, DateTime.Now);
        return ret;
    } }
    protected override bool ReadInner(IniBase ini) { return Flow.Read(ini); }
    protected override bool WriteInner(IniBase ini, bool all) { return Flow.Write(ini, all); }
}
}
