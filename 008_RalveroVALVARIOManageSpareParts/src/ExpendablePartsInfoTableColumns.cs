/*
 * Defines one row of the spare-parts grid. Each property's TableColumn attribute gives its header
 * resource number and column order. It also says whether the column is always hidden (IsInvisible)
 * or always shown (FixShow). Header turns a member name into that header text. The GetTargetMcs
 * extension maps a part's machine ids to the machine keys the caller passes in.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using GalleVio;
using GalleVio.AzureDb;
using Ralvero.VALVARIO.KMLib.Columns;

namespace Ralvero.VALVARIO.ManageSpareParts
{
    /// <summary>A row of the spare-parts table (the info's values by name, with its machines and the stock buttons).</summary>
    public class ExpendablePartsInfoTableColumns : TableColumnsBase<ExpendablePartsInfoTableColumns>
    {
        /// <summary>
        /// The Id column is never shown, but the form reads it to find a row's part and to keep the
        /// selection when the grid is redrawn.
        /// </summary>
        [TableColumn(Resource = 1, Order = 1, IsInvisible = true)] public string Id { get; set; } = "";
        /// <summary>
        /// The two image columns act as the row's store and retrieve buttons. FixShow keeps them
        /// visible whatever the column settings say.
        /// </summary>
        [TableColumn(Resource = 2, Order = 2, FixShow = true)] public Image StoringImg { get; set; }
        [TableColumn(Resource = 3, Order = 3, FixShow = true)] public Image RetrievingImg { get; set; }
        [TableColumn(Resource = 4, Order = 4, FixShow = true)] public string PartsName { get; set; } = "";
        [TableColumn(Resource = 5, Order = 5)] public string ModelNo { get; set; } = "";
        [TableColumn(Resource = 6, Order = 6)] public string Maker { get; set; } = "";
        [TableColumn(Resource = 7, Order = 7, FixShow = true)] public int Stock { get; set; }
        [TableColumn(Resource = 8, Order = 8)] public int MaxStock { get; set; }
        [TableColumn(Resource = 9, Order = 9)] public double UnitPrice { get; set; }
        [TableColumn(Resource = 10, Order = 10)] public string CurrencySymbol { get; set; } = "";
        [TableColumn(Resource = 11, Order = 11)] public string StorageLocation { get; set; } = "";
        [TableColumn(Resource = 12, Order = 12)] public string Factory { get; set; } = "";
        [TableColumn(Resource = 13, Order = 13)] public string TargetMcNames { get; set; } = "";
        [TableColumn(Resource = 14, Order = 14)] public string UserId { get; set; } = "";
        [TableColumn(Resource = 15, Order = 15)] public string SpecPdfFileName { get; set; } = "";
        /// <summary>
        /// Here the Format string controls how LastEditedDate is displayed in its column.
        /// </summary>
        [TableColumn(Resource = 16, Order = 16, Format = "yyyy/MM/dd HH:mm")] public DateTime LastEditedDate { get; set; }
        [TableColumn(Resource = 17, Order = 17)] public string Remarks { get; set; } = "";

        /// <summary>The column's header.</summary>
        public static string Header(string member)
            => ViewerPlugin.ResStr.Get(nameof(ExpendablePartsInfoTableColumns), GetInfos().FirstOrDefault(x => x.Member == member)?.Resource ?? 0);
    }

    /// <summary>
    /// Holds helpers over ExpendablePartsInfo that this plug-in uses.
    /// </summary>
    internal static class ExpendablePartsInfoMixIn
    {
        /// <summary>The info's machines (ComplementaryMcIds) among the given ones, in the info's order.</summary>
        public static List<MachineInfoKey> GetTargetMcs(this ExpendablePartsInfo info, Dictionary<string, MachineInfoKey> mcs)
            => info.ComplementaryMcIds.Where(mcs.ContainsKey).Select(x => mcs[x]).ToList();
    }
}
