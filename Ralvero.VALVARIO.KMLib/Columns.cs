using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GalleVio.Enums;
using Ralvero.Common;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>
	/// Base of a row of history data (a "*Columns" class): each shown property carries a
	/// <see cref="GridDisplayAttribute"/> (and, for graphs, a <see cref="GraphDisplayAttribute"/>).
	/// </summary>
	public abstract class ColumnsBase
	{
		/// <summary>
		/// The value a history graph draws for the item (null: the property's own value); a row
		/// class overrides it where a graph needs another value than the grid shows.
		/// </summary>
		public virtual object BeforeGetGraphValue(GraphItemInfo graphItemInfo) => null;
	}

	/// <summary>The item (property of a row class) a history graph draws.</summary>
	public class GraphItemInfo
	{
		public string PropertyName { get; set; } = "";
	}

	/// <summary>How a property of a row is shown; the header text comes from the string table.</summary>
	[AttributeUsage(AttributeTargets.Property)]
	public class GridDisplayAttributeBase : Attribute
	{
		/// <summary>Number of the header text in the section of the row class.</summary>
		public int Resource { get; set; }
		public int ColumnOrder { get; set; }
		public bool IsDisplay { get; set; } = true;
		public bool IsDetail { get; set; }
		public bool IsSortEnable { get; set; } = true;
		public string Format { get; set; } = "";

		/// <summary>The header in the language (null: the current language).</summary>
		public string GetHeader(Type columnsType, string language)
		{
			var res = App.ResStr;
			if (res == null) return "";
			return language == null ? res.Get(columnsType.Name, Resource) : res.Get(columnsType.Name, Resource, language);
		}

		public string GetHeader<TColumns>(string language) => GetHeader(typeof(TColumns), language);
	}

	/// <summary>How a property of a history row is shown in the grid.</summary>
	[AttributeUsage(AttributeTargets.Property)]
	public class GridDisplayAttribute : GridDisplayAttributeBase
	{
		/// <summary>The column is no longer filled (kept for old data).</summary>
		public bool IsObsolate { get; set; }

		/// <summary>Excel gets the value as text (a leading quote).</summary>
		public bool EnableSingleCotInEXCEL { get; set; }
	}

	/// <summary>How a property of a history row can be drawn in the history graphs.</summary>
	[AttributeUsage(AttributeTargets.Property)]
	public class GraphDisplayAttribute : Attribute
	{
		public bool IsLineX { get; set; }
		public bool IsLineY { get; set; }
		public bool IsPointX { get; set; }
		public bool IsPointY { get; set; }
		public bool IsLabel { get; set; }
		public bool IsCircleGroup { get; set; }
		public bool IsCircleAggregate { get; set; }
	}
}

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>A grid column of a history row class.</summary>
	public class GridDisplayInfo
	{
		public string DisplayProperty { get; set; } = "";
		public string Header { get; set; } = "";
		public string Format { get; set; } = "";
		public bool IsDetail { get; set; }
		public bool IsObsolate { get; set; }
		public bool EnableSingleCotInEXCEL { get; set; }
		public int ColumnOrder { get; set; }

		/// <summary>The grid column of the property.</summary>
		public DataGridViewTextBoxColumn ToColumn(DataGridView dgv)
		{
			var column = new DataGridViewTextBoxColumn
			{
				Name = DisplayProperty,
				DataPropertyName = DisplayProperty,
				HeaderText = Header,
				SortMode = DataGridViewColumnSortMode.Programmatic,
			};
			column.DefaultCellStyle.Format = Format;
			return column;
		}

		/// <summary>The columns of a row class, in their order.</summary>
		public static List<GridDisplayInfo> GetDisplayColumns(Type columnsType, LengthUnitType? unit)
		{
			return columnsType.GetProperties(BindingFlags.Public | BindingFlags.Instance)
				.Select(p => (p, a: p.GetCustomAttribute<GridDisplayAttribute>()))
				.Where(x => x.a != null && x.a.IsDisplay)
				.OrderBy(x => x.a.ColumnOrder)
				.Select(x => new GridDisplayInfo
				{
					DisplayProperty = x.p.Name,
					Header = x.a.GetHeader(columnsType, null),
					Format = x.a.Format,
					IsDetail = x.a.IsDetail,
					IsObsolate = x.a.IsObsolate,
					EnableSingleCotInEXCEL = x.a.EnableSingleCotInEXCEL,
					ColumnOrder = x.a.ColumnOrder,
				}).ToList();
		}
	}
}
