using System.Collections.Generic;
using System.Linq;
using GalleVio;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLL.Configs
{
    /// <summary>A device that writes high-speed sampling data as CSV files (HighSamplingCsvConfig: the folder the logger reads).</summary>
    public enum HighSamplingCsvDevice
    {
        /// <summary>CSVファイル</summary>
        Csv,
    }

    public static class HighSamplingCsvDeviceMixIn
    {
        public static List<HighSamplingCsvDevice> GetAll() => EnumMixIn.GetAll<HighSamplingCsvDevice>();

        /// <summary>The sampling setting the device's data of a machine is read with (its id names the device).</summary>
        public static HighSpeedSamplingSetting CreateSetting(this HighSamplingCsvDevice device, MachineInfoKey mc)
            => new HighSpeedSamplingSetting() { Id = "CSV_" + device, McId = mc.McId, EquipmentName = mc.Name, SettingName = device.ToString(), IsEnabled = true };
    }
}
