/*
 * Holds the search settings for learning data: the source type, the machine, a date range, the
 * process filters and a CSV folder. Validate puts the dates in order. Flow maps each property to
 * an ini entry for reading and writing, and FromText rebuilds the settings from stored ini text.
 */
using System;
using System.IO;
using System.Linq;
using GalleVio.Ai;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    /// <summary>学習データの検索条件: where the items come from (a machine's runs, a CSV folder, measurements).</summary>
    class SearchConfig : ConfigBase
    {
        public SearchConfig()
        {
            Clear();
        }

        public SrcDataType SrcDataType { get; set; }
        public string McId { get; set; } = "";
        public DateTime DateMin { get; set; } = DateTime.Today.AddDays(-7);
        public DateTime DateMax { get; set; } = DateTime.Today;
        /// <summary>加工 (品番・工程・メインプログラム)</summary>
        public string WorkPartsNo { get; set; } = "";
        public string ProcessName { get; set; } = "";
        public string MainPrgNo { get; set; } = "";
        /// <summary>CSV ファイルのフォルダ</summary>
        public string CsvDirPath { get; set; } = "";

        public DirectoryInfo CsvDir
        {
            // An empty path gives no folder, and setting null stores an empty path.
            get => string.IsNullOrEmpty(CsvDirPath) ? null : new DirectoryInfo(CsvDirPath);
            set => CsvDirPath = value?.FullName ?? "";
        }

        /// <summary>"品番 / 工程 / プログラム" (those set)</summary>
        public string ProcessText() => string.Join(" / ", new[] { WorkPartsNo, ProcessName, MainPrgNo }.Where(x => string.IsNullOrEmpty(x) == false));

        public override void Validate()
        {
            // Reversed dates are swapped, so a min of the 10th and a max of the 3rd become the 3rd
            // to the 10th.
            if (DateMin > DateMax) (DateMin, DateMax) = (DateMax, DateMin);
        }

        IniFlow<SearchConfig> Flow
        {
            get
            {
                // A fresh flow bound to this instance is built on every access, so Read and Write
                // each get their own. The values given with the entries match the property
                // initializers, except SrcDataType.
                var flow = new IniFlow<SearchConfig>(this);
                flow.Add(x => x.SrcDataType, SrcDataType.KomMics);
                flow.Add(x => x.McId, "");
                flow.Add(x => x.DateMin, DateTime.Today.AddDays(-7));
                flow.Add(x => x.DateMax, DateTime.Today);
                flow.Add(x => x.WorkPartsNo, "");
                flow.Add(x => x.ProcessName, "");
                flow.Add(x => x.MainPrgNo, "");
                flow.Add(x => x.CsvDirPath, "");
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini) => Flow.Read(ini);

        protected override bool WriteInner(IniBase ini, bool all) => Flow.Write(ini, all);

        /// <summary>The settings from their ini text.</summary>
        public static SearchConfig FromText(string text)
        {
            var config = new SearchConfig();
            config.ReadConfigString(text);
            return config;
        }
    }

    /// <summary>
    /// A null info passes null text on to FromText.
    /// </summary>
    static class LearningResultInfoMixIn
    {
        /// <summary>Where the result's data was looked for.</summary>
        public static SearchConfig GetSearchConfig(this LearningResultInfo info) => SearchConfig.FromText(info?.SearchConfigText);
    }
}
