/*
 * Extension methods turn plugin-facing interfaces (IAlarm, IAggregate, IProcessPause, IProcessEnd,
 * IMeasStartEnd) into grid column rows. Each casts the interface to its concrete GalleVio.AzureDb
 * class and passes it to DataSources.CommonColumns.ToColumns, which builds the row.
 */
using System;
using System.Linq;
using Ralvero.VALVARIO.KMV.DataSources;
using GalleVio.AzureDb.Plugin;

namespace Ralvero.VALVARIO.KMV.DataSources.Plugin
{
    /// <summary>
    /// プラグイン用のデータを列情報に変換する
    /// </summary>
    public static class CommonColumns
    {
        /// <summary>
        /// Plugin interface to column row. The cast throws InvalidCastException if the source is
        /// not the concrete GalleVio.AzureDb type.
        /// </summary>
        public static AlarmColumns ToColumns(this IAlarm source)
        {
            return DataSources.CommonColumns.ToColumns((GalleVio.AzureDb.Alarm)source);
        }

        public static AggregateColumns ToColumns(this IAggregate source)
        {
            return DataSources.CommonColumns.ToColumns((GalleVio.AzureDb.Aggregate)source);
        }

        public static ProcessPauseColumns ToColumns(this IProcessPause source)
        {
            return DataSources.CommonColumns.ToColumns((GalleVio.AzureDb.ProcessPause)source);
        }

        public static ProcessEndColumns ToColumns(this IProcessEnd source)
        {
            return DataSources.CommonColumns.ToColumns((GalleVio.AzureDb.ProcessEnd)source);
        }

        public static MeasStartEndColumns ToColumns(this IMeasStartEnd source)
        {
            return DataSources.CommonColumns.ToColumns((GalleVio.AzureDb.MeasStartEnd)source);
        }


        /// <summary>
        /// Substring(1) drops the first letter of the type name, so a type named IAlarm reads
        /// resources under "Alarm".
        /// </summary>
        private static string ResStr(Type type, int no)
        {
            return KMV.Program.ResStr.Get(type.Name.Substring(1), no);
        }

    }
}
