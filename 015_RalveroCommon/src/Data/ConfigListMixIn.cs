using System.Collections.Generic;
using System.Linq;

namespace Ralvero.Common.Data
{
    public static class ConfigListMixIn
    {
        /// <summary>A list of clones of the configs.</summary>
        public static List<TConfig> CloneAndCast<TConfig>(this IEnumerable<TConfig> configs) where TConfig : ConfigBase
            => configs.Select(x => x.CloneAndCast()).ToList();
    }
}
