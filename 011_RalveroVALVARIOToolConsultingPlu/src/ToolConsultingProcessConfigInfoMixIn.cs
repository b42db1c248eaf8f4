/*
 * Fills a tool consulting process config with summaries of feed, spindle speed, per-cutter feed
 * and machining time, taken from a cut result's trend samples. Only samples whose program span is
 * in the given list are used. Each sampled value goes into one of four lists. Each list is then
 * turned into a display string: empty, a single value, or a min–max range formatted by a resource
 * string. The time is the total length of the given spans.
 */
namespace Ralvero.VALVARIO.ToolConsultingPlugin
{
  using Ralvero.VALVARIO.KMLib.Mc;
  using Ralvero.Common.Data;
  using KMLib;
  using KMLib.Enums;
  using KMLib.ToolConsultings;
  using KMLib.Work;
  using System;
  using System.Collections.Generic;
  using System.Linq;

  static class ToolConsultingProcessConfigInfoMixIn
  {
    static public void Calc(
      this ToolConsultingCurrentInfo currentInfo, 
      ICutResult result,
      List<PrgSpan> spans)
    {
      var cfg = currentInfo.ProcessConfig;
      var path = result.TargetPathResult;
      var valuesF = new List<float>();
      var valuesS = new List<float>();
      var valuesRPM = new List<float>();
      var valuesFtz = new List<float>();
      foreach (var date in path.GetTrendDates())
      {
        var prgSpan = path.GetPrgSpan(date);
        // Samples outside the requested spans are skipped, so an empty span list leaves every list
        // empty and every string blank.
        if (spans.Contains(prgSpan).Not()) 
        {
          continue;
        }
        valuesF.Add(path.GetTrend(CutResultTrendType.FeedF, date));
        valuesS.Add(path.GetTrend(CutResultTrendType.FeedS, date));
        valuesRPM.Add(path.GetTrend(CutResultTrendType.SpindleSpeed, date));
        var fz = path.GetTrend(CutResultTrendType.ItemCutterFeedRate, date);
        var ct = currentInfo.Tool.CutterCount;
        // The trend value is divided by the tool's cutter count to give the per-cutter figure.
        valuesFtz.Add(fz.Div(ct));
      }
      cfg.ModalF = ValuesToStr(valuesF);
      cfg.ModalS = ValuesToStr(valuesS);
      cfg.ModalSMPerMin = ValuesToStr(valuesRPM);
      cfg.CutterFeedRate = ValuesToStr(valuesFtz);
      // Span lengths are summed and shown in minutes to one decimal; for example, spans of 60 s
      // and 42 s give 102 s, which is "1.7".
      cfg.Time = spans.Sum(x => x.Span()).TotalMinutes.Round(1).ToString();

      string ValuesToStr(List<float> values) 
      {
        // Duplicates are removed before counting, so samples 100, 100 yield the single string
        // "100".
        values = values.Distinct().Where(x => x.IsValue()).ToList();
        if (values.IsNullOrEmpty()) 
        {
          return "";
        }
        if (values.Count == 1)
        {
          return values[0].Round(1).ToString();
        }
        // For 80, 120 and 100, the minimum 80 and the maximum 120 fill resource string 1.
        return string.Format(
          ResStr(1),
          values.Min().Round(1),
          values.Max().Round(1));
      }
    }

    static string ResStr(int no) => 
      ViewerPlugin.ResStr.Get(nameof(ToolConsultingProcessConfigInfoMixIn), no);
  }
}
