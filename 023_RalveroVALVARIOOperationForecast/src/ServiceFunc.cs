using System.Collections.Generic;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.OperationForecastPlugin
{
    /// <summary>The server calls of the machine process models.</summary>
    internal static class ServiceFunc
    {
        public static List<McProcessModelInfo> GetMcProcessModelInfos(SearchMcProcessModelInfoArgs args)
            => Program.Viewer.Service.GetMcProcessModelInfos(args);

        /// <summary>Saves edited model steps (the server keeps them beside the logger's original).</summary>
        public static void UpdateMcProcessModel(List<McProcessModelInfo> items)
            => Program.Viewer.Service.UpdateMcProcessModel(items);
    }
}
