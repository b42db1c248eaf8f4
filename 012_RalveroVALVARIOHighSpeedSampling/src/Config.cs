/*
 * Holds the plugin's settings: a list of machine id strings and a nested AppValues section. Both
 * are registered with an IniFlow in the constructor, so reading and writing INI data go through
 * that flow, while Validate checks only the AppValues section.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using System.Collections.Generic;
using System.ComponentModel;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    [TypeConverter(typeof(CommentPropertyConverter))]
    internal class Config : ConfigBase
    {
        private readonly IniFlow<Config> Flow;

        public List<string> McIds { get; set; } = new List<string>();

        public AppValuesConfig AppValues { get; } = new AppValuesConfig();

        public Config()
        {
            Flow = new IniFlow<Config>(this);
            Flow.Add(x => x.McIds, new List<string>());
            Flow.AddChildConfig(AppValues, "AppValues");
            Clear();
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        public override void Validate()
        {
            AppValues.Validate();
        }

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);
    }
}
