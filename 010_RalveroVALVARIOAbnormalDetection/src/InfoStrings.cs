/*
 * Builds ordered label/value lists that describe a learning setup, with labels taken from the
 * "InfoStrings" resource table. One entry point takes a finished LearningResult and one takes a
 * live LearningSeq; both feed a shared builder that picks rows by source data type, by config
 * support flags, and by whether a result is present. The third entry point takes an
 * AutoLearningSeq and produces a shorter list of machine, date, normalization and ratio rows.
 */
using System;
using System.Linq;
using Ralvero.Common.Data;
using GalleVio.Ai;
using GalleVio;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
   static class InfoStrings
   {
      public static KeyValueList<string, string> Create(LearningResult result)
      {
         // An invalid result gives an empty list rather than partial rows.
         if (result.Valid.Not()) return new KeyValueList<string, string>();

         // Search settings come from the stored result info; seq is passed as null, so every
         // seq-based lookup falls back to result values.
         SearchConfig searchConfig = result.Info.GetSearchConfig();
         return Create(null, searchConfig, result.Config, result);
      }

      public static KeyValueList<string, string> Create(LearningSeq seq)
         => Create(seq, seq.SearchConfig, seq.Config, null);

      /// <summary>
      /// From the public overloads, result is null exactly when describing a live sequence; several
      /// rows branch on this.
      /// </summary>
      static KeyValueList<string, string> Create(LearningSeq seq, SearchConfig searchConfig, LearningConfig config, LearningResult result)
      {
         var list = new KeyValueList<string, string>();

         // Only a live sequence shows its display name; a result instead shows the original name
         // when it was auto-recreated.
         if (result == null)
         {
            list.Add(ResStr(1), config.DisplayName);
         }
         if (result?.Info.IsAutoRecreated == true)
         {
            list.Add(ResStr(51), result.Info.RecreateOriginalDisplayName);
         }

         list.Add(ResStr(30), config.ModeName); 
         list.Add(ResStr(29), config.IsTestOnly.ToOnOff()); 

         if (searchConfig.SrcDataType.IsCutResult())
         {
            // A result uses its stored machine info; a live sequence builds it from the search
            // config.
            ModelMcInfo mc = result?.Info.Mc ?? new ModelMcInfo(searchConfig.GetMc(seq));
            list.Add(ResStr(3), mc.Country); 
            list.Add(ResStr(4), mc.Company); 
            list.Add(ResStr(5), mc.Factory); 
            list.Add(ResStr(6), mc.Building); 
            list.Add(ResStr(7), mc.LineName);
            list.Add(ResStr(8), mc.Name); 
         }

         if (searchConfig.SrcDataType.IsCutResult())
         {
            list.Add(ResStr(9), searchConfig.DateMin.ToYYMMDD() + ResStr(10) + searchConfig.DateMax.ToYYMMDD()); 
         }
         if (searchConfig.SrcDataType.IsCutResult())
         {
            list.Add(ResStr(11), searchConfig.ProcessText()); 
         }

         if (searchConfig.SrcDataType.IsHighSampling())
            list.Add(ResStr(52), config.HighSamplingSettingName);
         // A zero interval shows an empty value; otherwise whole milliseconds are shown, e.g.
         // 250.4 ms gives "250msec".
         if (searchConfig.SrcDataType.IsHighSampling())
            list.Add(ResStr(53), config.HighSamplingInterval == TimeSpan.Zero ? 
               "" : 
               config.HighSamplingInterval.TotalMilliseconds.Round(0).ToString("0")+"msec");

         if (searchConfig.SrcDataType.IsCutResult() && config.ToolNoSupport)
         {
            // Tool text comes from the sequence when present, otherwise from the result info.
            list.Add(ResStr(12), seq?.ToolText ?? result?.Info.ToolText); 
         }

         // Later checks override earlier ones: IncludeAllOperationType wins over IncludeFastFeed,
         // which wins over the default ResStr(45).
         if (config.OperationTypeSelectSupport)
         {
            string str = ResStr(45);
            if (config.IncludeFastFeed) str = ResStr(44);
            if (config.IncludeAllOperationType) str = ResStr(50);
            list.Add(ResStr(43), str); 
         }

         if (config.ExcludeDelaySupport)
         {
            // The row appears only when ExcludeDelay equals true or false; the text shown is taken
            // from ExcludeDelayValue.
            if (config.ExcludeDelay == true || config.ExcludeDelay == false)
               list.Add(ResStr(46), config.ExcludeDelayValue ? ResStr(47) : ResStr(48));
         }

         if (config.LogNoSupport)
         {
            list.Add(ResStr(33), config.LogNoStr);
         }

         if (searchConfig.SrcDataType.IsCsv())
         {
            list.Add(ResStr(13), searchConfig.CsvDir?.FullName ?? ""); 
         }

         // Only the counts of OK and NG item keys are listed, not the keys.
         list.Add(ResStr(37), config.OkItemKeys.Count.ToString()); 
         list.Add(ResStr(38), config.NgItemKeys.Count.ToString()); 
         if (config.SrcDataType.IsHighSampling())
            list.Add(ResStr(54), config.WaveMatching.Enabled.ToOnOff());
         if (config.SrcDataType.IsHighSampling() && config.WaveMatching.Enabled)
         {
            // Column names exist only on a live sequence; for a stored result the name stays empty
            // and its row is omitted.
            string name = seq?.Result.ColNames.ValueOrDefault(config.WaveMatching.ColIndex) ?? "";
            if (name == null) name = "";
            if (name.IsNotEmpty())
               list.Add(ResStr(55), name);
            list.Add(ResStr(56), ResStr(57).FormatStr(config.WaveMatching.TriggerStartIndex, config.WaveMatching.TriggerEndIndex));
            list.Add(ResStr(58), ResStr(59).FormatStr(config.WaveMatching.AiStartIndex, config.WaveMatching.AiEndIndex));
         }

         if (config.PrgSpanSupport)
         {
            // With spans in use, the span count is filled into the ResStr(39) template; otherwise
            // ResStr(40) is shown.
            var s = config.PrgSpansUse ? string.Format(ResStr(39), config.PrgSpans.Count) : ResStr(40);
            list.Add(ResStr(41), s); 
         }

         if (config.IsTestOnly.Not())
            list.Add(ResStr(14), config.NormalizationManualMode ? ResStr(16) : ResStr(15)); 

         // A result always shows the division; a live sequence shows it only when automatic
         // division is off.
         if (config.DivisionAuto.Not() ||  result != null)
            list.Add(ResStr(17), config.Division.ToString()); 

         // Thinning is shown as a fraction, e.g. ThinnedCount 5 gives "1/5".
         if (config.ThinnedCountSupport)
            list.Add(ResStr(32), string.Format("1/{0}", config.ThinnedCount));

         if (config.IsTestOnly.Not())
            list.Add(ResStr(18), config.LearningRatio.ToString() + "%"); 
         list.Add(ResStr(19), config.ProgramName); 
         if (result != null)
         {
            list.Add(ResStr(20), config.CalculationName); 
            // Default date and time values show as empty strings instead of being formatted.
            list.Add(ResStr(21), result.Info.CreateDate.IsDefault() ? "" : result.Info.CreateDate.ToYYMMDD_HHMMSS()); 
            list.Add(ResStr(31), result.Info.CalcTime.IsDefault() ? "" : result.Info.CalcTime.ToHHMMSS()); 
            list.Add(ResStr(22), result.Info.User.UserCompanyName); 
            list.Add(ResStr(23), result.Info.User.Place); 
            list.Add(ResStr(24), result.Info.User.Department); 
            list.Add(ResStr(25), result.Info.User.Group); 
            list.Add(ResStr(26), result.Info.User.Division); 
            list.Add(ResStr(27), result.Info.User.PersonalName); 
            list.Add(ResStr(28), result.Info.User.UserMailAddress); 
            list.Add(ResStr(42), result.Info.IsAutoCreated.ToCircleOrCross()); 
         }

         return list;
      }

      /// <summary>
      /// Machine rows and the enabled state are always listed; when disabled, the list returns
      /// right there without the date range, normalization, ratio and program rows.
      /// </summary>
      public static KeyValueList<string, string> Create(AutoLearningSeq seq)
      {
         var list = new KeyValueList<string, string>();

         AutoLearningConfig config = seq.Config;

         MachineInfo mc = config.GetMc(seq);
         list.Add(ResStr(3), mc.Country);
         list.Add(ResStr(4), mc.Company);
         list.Add(ResStr(5), mc.Factory);
         list.Add(ResStr(6), mc.Building);
         list.Add(ResStr(7), mc.LineName);
         list.Add(ResStr(8), mc.Name);

         list.Add(ResStr(34), config.Enabled ? ResStr(35) : ResStr(36));
         if (config.Enabled.Not()) return list;

         list.Add(ResStr(9), config.DateMin.ToYYMMDD() + ResStr(10) + config.DateMax.ToYYMMDD());
         list.Add(ResStr(14), config.NormalizationManualMode ? ResStr(16) : ResStr(15));
         list.Add(ResStr(18), config.LearningRatio.ToString() + "%");
         list.Add(ResStr(19), config.ProgramName);

         return list;
      }

      static string ResStr(int no) { return ViewerPlugin.ResStr.Get("InfoStrings", no); }
   }
}
