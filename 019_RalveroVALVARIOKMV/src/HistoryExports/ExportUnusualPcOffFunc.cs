/*
 * Builds a table of strings for exporting unusual PC-off history. SearchData casts the generic
 * condition to the unusual PC-off search condition and runs the service search. When there are
 * results, it returns a header row followed by one row per record. CreateHeader and
 * CreateDataValues must keep the same column order, 27 columns in each.
 */
using Ralvero.Common.Data;
using GalleVio.AzureDb.SearchConditions;
using GalleVio.AzureDb;
using GalleVio.Enums;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Ralvero.VALVARIO.KMV.HistoryExports
{
    internal class ExportUnusualPcOffFunc
    {
        public static List<List<string>> SearchData(IHistoryExportCondition cond)
        {
            // A condition of any other runtime type makes this explicit cast throw.
            var res = Program.Service.SearchUnusualPcOffHistory((GalleVio.ServiceArgses.UnusualPcOffSearchCondition)cond);

            var dataList = new List<List<string>>();
            // When nothing is found, an empty list is returned, without even a header row.
            if (res.ResultList.Count <= 0)
            {
                return dataList;
            }

            dataList.Add(CreateHeader());
            dataList.AddRange(CreateDataValues(res.ResultList));
            return dataList;
        }

        private static List<List<string>> CreateDataValues(List<UnusualPcOff> data)
        {
            var dataList = new List<List<string>>();
            foreach (var item in data)
            {
                // Enum values are written through Name(). LocalDate appears twice, once converted
                // by JpDateTime and once as stored, both in yyyy/MM/dd HH:mm:ss format. Column 14
                // is ClientIpAddress.
                var d = new List<string>() {
                item.AppName,
                item.Version,
                item.EventType.Name(),
                item.LocalDate.JpDateTime().ToString("yyyy/MM/dd HH:mm:ss"),
                item.LocalDate.ToString("yyyy/MM/dd HH:mm:ss"),
                item.PcName,
                item.McId,
                item.Country,
                item.Company,
                item.Factory,
                item.Building,
                item.LineName,
                item.EquipmentName,
                item.ClientIpAddress,
                item.ControllerNameWithGui,
                item.McType,
                item.FocusType,
                item.CncType,
                item.CncSeries,
                item.CncSubVer,
                item.CncCommType,
                item.PcManufacture,
                item.PcModel,
                item.PcSkuNumber,
                item.PcOsVersion,
                item.ServerConnectionType.Name(),
                item.TotalUsageTimeStr,
                 };
                dataList.Add(d);
            }
            return dataList;
        }

        private static List<string> CreateHeader()
        {
            // Column 14 is the fixed text "Global IP" rather than a resource string, so resource
            // indexes 14 to 26 label columns 15 to 27. Adding a column means changing both lists
            // at the same position.
            var header = new List<string>() {
                ResStr(1),ResStr(2),ResStr(3),ResStr(4),ResStr(5), ResStr(6), ResStr(7),ResStr(8),ResStr(9),ResStr(10),ResStr(11),ResStr(12),ResStr(13),"Global IP",ResStr(14),ResStr(15),ResStr(16),ResStr(17), ResStr(18), ResStr(19), ResStr(20), ResStr(21), ResStr(22), ResStr(23), ResStr(24), ResStr(25), ResStr(26)
            };
            return header;
        }

        /// <summary>
        /// Localized header text is looked up by index under this class's section name.
        /// </summary>
        private static string ResStr(int no) => Program.ResStr.Get("ExportUnusualPcOffFunc", no);
    }
}
