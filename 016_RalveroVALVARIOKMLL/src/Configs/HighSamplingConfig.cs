/*
 * Holds the high-speed sampling settings: a trace interval in milliseconds, an optional
 * macro-variable write with its variable number, and two nested configs for AD and CSV traces.
 * Both nested configs are loaded and saved in the same pass as the parent, through a flow that
 * adds them as child configs under the names "ADConfig" and "Csv". The AD config maps its device
 * name and its device and debug switches the same way, each with a default matching its property
 * initializer.
 */
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL.Configs
{
    /// <summary>
    /// 高速サンプリング設定クラス
    /// </summary>
    public class HighSamplingConfig : ConfigBase
    {
        /// <summary>
        /// 高速トレース間隔（ms）
        /// </summary>
        public int HighSamplingInterval { get; set; } = 500;

        /// <summary>
        /// 高速計測マクロ変数書き込み機能を有効に設定します
        /// </summary>
        public bool HighSpeedMeasMacroWriteEnabled { get; set; } = false;

        /// <summary>
        /// 高速計測マクロ変数番号
        /// </summary>
        public int HighSpeedMeasMacroNo { get; set; } = 0;

        /// <summary>
        /// AD高速トレース設定
        /// </summary>
        public HighSamplingADConfig ADConfig { get; set; } = new HighSamplingADConfig();

        /// <summary>
        /// CSV高速トレース設定
        /// </summary>
        public HighSamplingCsvConfig Csv { get; set; } = new HighSamplingCsvConfig();

        #region "Read/Write"

        IniFlow<HighSamplingConfig> Flow
        {
            get
            {
                // Because the flow is rebuilt on every access, replacing ADConfig or Csv with a
                // new object is picked up by the next read or write.
                IniFlow<HighSamplingConfig> flow = new IniFlow<HighSamplingConfig>(this);
                // ----------------------------------------------
                flow.Add(x => x.HighSamplingInterval, 500); // 高速トレース間隔（ms）
                flow.Add(x => x.HighSpeedMeasMacroWriteEnabled, false); // 高速計測マクロ変数書き込み機能を使用する
                flow.Add(x => x.HighSpeedMeasMacroNo, 0); // 高速計測マクロ変数番号
                // The section names given here are what ties a saved file to these child objects.
                // Renaming them would make existing files load into defaults.
                flow.AddChildConfig(ADConfig, "ADConfig");  // AD高速トレース設定
                flow.AddChildConfig(Csv, "Csv");       // CSV高速トレース設定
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

    /// <summary>
    /// AD高速トレース設定クラス
    /// </summary>
    public class HighSamplingADConfig : ConfigBase
    {
        /// <summary>
        /// 使用するデバイス名称
        /// </summary>
        public string DeviceName { get; set; } = "";

        /// <summary>
        /// デバイスを使用する
        /// </summary>
        public bool EnabledDevice { get; set; } = false;

        /// <summary>
        /// デバッグモードで動作する
        /// </summary>
        public bool IsDebug { get; set; } = false;

        /// <summary>
        /// デバッグフォームを使用する
        /// </summary>
        public bool UseDebugForm { get; set; } = false;

        #region "Read/Write"

        IniFlow<HighSamplingADConfig> Flow
        {
            get
            {
                // Each default passed to Add repeats the property initializer, so a changed
                // default has to be made in both places.
                IniFlow<HighSamplingADConfig> flow = new IniFlow<HighSamplingADConfig>(this);
                // ----------------------------------------------
                flow.Add(x => x.DeviceName, ""); // 使用するデバイス名称
                flow.Add(x => x.EnabledDevice, false); // デバイスが使用するを有効に設定します
                flow.Add(x => x.IsDebug, false); // デバッグモードで動作する
                flow.Add(x => x.UseDebugForm, false); // デバッグフォームを使用する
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
