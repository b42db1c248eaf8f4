/*
 * Holds whether high-speed trace data is taken from CSV files and the folder to read those files
 * from. It reads and writes both settings through a single INI key list.
 */
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL.Configs
{
    /// <summary>
    /// CSV高速トレース設定クラス
    /// </summary>
    public class HighSamplingCsvConfig : ConfigBase
    {
        /// <summary>
        /// CSVファイルから取得するを有効に設定します
        /// </summary>
        public bool Enabled { get; set; } = false;

        /// <summary>
        /// 取得ディレクトリ
        /// </summary>
        public string SrcDir { get; set; } = "";

        #region "Read/Write"

        /// <summary>
        /// A new flow bound to this instance is built on every access. Read and write share this
        /// one list of keys, so whatever is written is read back under the same names.
        /// </summary>
        IniFlow<HighSamplingCsvConfig> Flow
        {
            get
            {
                IniFlow<HighSamplingCsvConfig> flow = new IniFlow<HighSamplingCsvConfig>(this);
                // ----------------------------------------------
                flow.Add(x => x.Enabled, false); // CSVファイルから取得する
                // The second argument matches each property's initial value.
                flow.Add(x => x.SrcDir, ""); // 取得ディレクトリ
                // ----------------------------------------------
                return flow;
            }
        }

        protected override bool ReadInner(IniBase ini)
        {
            return Flow.Read(ini);
        }

        protected override bool WriteInner(IniBase ini, bool all)
        {
            return Flow.Write(ini, all);
        }

        #endregion
    }
}
