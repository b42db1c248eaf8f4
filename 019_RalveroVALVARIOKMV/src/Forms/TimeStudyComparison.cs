/*
 * Pairs measured per-tool times from a cut result with planned times read from a file, both keyed
 * by tool number, so their totals can be compared over the same set of tools.
 */
using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public class TimeStudyComparison
    {
        public TimeStudyComparison(ICutResult res, int pathNo)
        {
            Measured = new TimeStudyDictionary(res, pathNo).SortedList();
            // The plan starts empty, so until LoadPlan is called every PlanOf lookup falls back to
            // a default TimeStudy.
            Plan = new TimeStudyDictionary();
        }

        public KeyValueList<int, TimeStudy> Measured { get; private set; }

        private TimeStudyDictionary Plan { get; set; }

        public void LoadPlan(string planFilePath)
        {
            Plan = new TimeStudyDictionary(planFilePath);
        }

        public TimeStudy PlanOf(int toolNo)
        {
            // A tool number missing from the plan yields a new default TimeStudy instead of a
            // failed lookup.
            if (Plan.ContainsKey(toolNo).Not())
            {
                return new TimeStudy();
            }
            return Plan[toolNo];
        }

        public double SumMeasured()
        {
            return Measured.Sum(x => x.Value.SumTime);
        }

        public double SumPlan()
        {
            // Sums over Measured's tool numbers, not the plan's, so a planned tool with no
            // measurement is left out and a measured tool with no plan adds a default TimeStudy's
            // time.
            return Measured.Sum(x => PlanOf(x.Key).SumTime);
        }
    }
}
