/*
 * Holds the background-loading URL list and reads or writes it as one list section named "Urls" of
 * an INI store.
 */
using Ralvero.Common.Data;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace Ralvero.VALVARIO.KMV.BackendWebLoadings
{
public class BackendWebLoadingConfig : ConfigBase
{
    protected override bool ReadInner(IniBase ini) { return Flow.Read(ini); }
    protected override bool WriteInner(IniBase ini, bool all) { return Flow.Write(ini, all); }
    /// <summary>
    /// A new IniFlow is built on each read or write, bound to this instance and its Urls list.
    /// </summary>
    private IniFlow<BackendWebLoadingConfig> Flow { get {
        var ret = new IniFlow<BackendWebLoadingConfig>(this);
        ret.AddConfigList(Urls, "Urls");
        return ret;
    } }
    
    public List<BackendWebLoadingUrlConfig> Urls { get; } = new List<BackendWebLoadingUrlConfig>();
}
}
