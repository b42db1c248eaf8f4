/*
 * Holds the plugin settings as three child sections, AppValues, Search and Learning, that are read
 * and written through one IniFlow. Each section is registered under its key name, and Validate
 * delegates to every section.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using System.ComponentModel;
using GalleVio.Ai;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
   [TypeConverter(typeof(CommentPropertyConverter))]
   class Config: ConfigBase
   {
      IniFlow<Config> Flow { get; } 

      public AppValuesConfig AppValues
      { get; } = new AppValuesConfig();

      public SearchConfig Search 
      { get; } = new SearchConfig();

      public LearningConfig Learning 
      { get; } = new LearningConfig();

      public Config()
      {
         Flow = new IniFlow<Config>(this);
         // The key is registered together with its section, in the order AppValues, Search,
         // Learning.
         foreach (var (i, x) in ConfigAndKeys)
            Flow.AddChildConfig(x, i);

         Clear();
      }

      protected override string DefaultFilePath
      => "";

      protected override bool ReadInner(IniBase ini) 
      => Flow.Read(ini);
      protected override bool WriteInner(IniBase ini, bool all)
      => Flow.Write(ini, all);

      public override void Validate()
      {
         foreach (var i in ConfigAndKeys.Values())
            i.Validate();
      }

      /// <summary>
      /// A new list is built on each access, but the section properties are get-only, so every list
      /// holds the same three instances.
      /// </summary>
      KeyValueList<string, ConfigBase> ConfigAndKeys
      {
         get
         {
            var list = new KeyValueList<string, ConfigBase>();
            list.Add("AppValues", AppValues);
            list.Add("Search", Search);
            list.Add("Learning", Learning);
            return list;
         }
      }
   }
}
