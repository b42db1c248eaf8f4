/*
 * Turns per-machine schedule results into one list of work entries sorted by date, keeping only
 * items whose process end lies in the sequence's calculation range and that pass the end-or-hold
 * check.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMVL.CalcSchedules;
using Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast;
using GalleVio;

namespace Ralvero.VALVARIO.OperationForecastPlugin.Schedules
{
  internal static class WorkScheduleSeq
  {
    /// <summary>
    /// 作業予定リストの作成
    /// </summary>
    /// <param name="seq">シーケンスデータ</param>
    /// <param name="scheduleMcPair">日程計算結果</param>
    /// <returns>作業予定リスト</returns>
    public static List<WorkScheduleInfo> CalcWorkSchedules(OperationForecastSeq seq, Dictionary<McIdInfo, List<ScheduleInfo>> scheduleMcPair)
    {
      var mcList = seq.SelectedMcs;
      var workSchedules = new List<WorkScheduleInfo>();
      foreach (var (mcKey, list) in scheduleMcPair)
      {
        // A machine key with no matching selected machine gets an empty name.
        var mcName = mcList.FirstOrDefault(x => x.McId == mcKey.McId)?.Name ?? "";
        foreach (var item in list)
        {
          // The range is inclusive: an end exactly at the minimum or maximum is kept.
          if (item.ProcessEnd < seq.CalcDateMin || item.ProcessEnd > seq.CalcDateMax)
          {
            continue;
          }
          // Passes when IsProcessEnd.Not() is false or the operation is a hold.
          if (!item.IsProcessEnd.Not() || item.ScheduleOperation == OperationType.HoldOperation)
          {
            var work = new WorkScheduleInfo();
            // Date and type both follow IsProcessEnd: an end gives ProcessEnd and type 1,
            // otherwise ProcessStart and type 0.
            work.ScheduleDate = item.IsProcessEnd ? item.ProcessEnd : item.ProcessStart;
            work.WorkType = (WorkType)(item.IsProcessEnd ? 1 : 0);
            work.PartsNum = item.PartsNo;
            work.ProcessName = item.ProcessName;
            work.McName = mcName;
            work.WorkContent = item.PauseComment;
            workSchedules.Add(work);
          }
        }
      }
      // List.Sort is unstable, so entries with equal dates may lose their insertion order.
      workSchedules.Sort((x, y) => x.ScheduleDate.CompareTo(y.ScheduleDate));
      return workSchedules;
    }
  }
}
