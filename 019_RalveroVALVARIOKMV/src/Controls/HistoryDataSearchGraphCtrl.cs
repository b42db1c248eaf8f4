using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Helpers;
using Ralvero.VALVARIO.KMV.HistoryDataSearches;
using GalleVio.AzureDb;
using Steema.TeeChart;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>
	/// The graph of the history window: the rows shown in the grid drawn over the value the row
	/// class marks for graphs (GraphDisplay), one point per row; a click on a point selects the row.
	/// </summary>
	public class HistoryDataSearchGraphCtrl : UserControl
	{
		private readonly TChart chart = new TChart { Dock = DockStyle.Fill };
		private readonly ComboBox cboY = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
		private readonly Points points = new Points();
		private readonly HistoryDataSearchGraphConfig config = new HistoryDataSearchGraphConfig();
		private List<ColumnsBase> rows = new List<ColumnsBase>();
		private List<PropertyInfo> yProps = new List<PropertyInfo>();
		private PropertyInfo xProp;

		public HistoryDataSearchGraphCtrl()
		{
			chart.Legend.Visible = false;
			chart.Series.Add(points);
			Controls.Add(chart);
			Controls.Add(cboY);
			chart.ClickSeries += (_, _, index, _) =>
			{
				SelectedIndex = index;
				HighLightGraph(index);
				GraphValueSelected(this, EventArgs.Empty);
			};
			cboY.SelectedIndexChanged += (_, _) => DrawPoints();
		}

		/// <summary>The user picked a point (its row is <see cref="SelectedIndex"/>).</summary>
		public event EventHandler GraphValueSelected = delegate { };

		/// <summary>The row of the point picked last (-1: none).</summary>
		public int SelectedIndex { get; set; } = -1;

		/// <summary>Takes the graph settings (a dashboard keeps its own).</summary>
		public void Init(HistoryDataSearchGraphConfig graphConfig)
		{
			if (graphConfig != null) config.CopyFrom(graphConfig);
		}

		public void CopyToConfig(HistoryDataSearchGraphConfig graphConfig) => graphConfig.CopyFrom(config);

		/// <summary>Draws the rows; the values offered are the row class's graph values.</summary>
		public void Draw(List<ColumnsBase> data, MessageType type, ConfigBase condition, AggregateType aggregateForAlarm)
		{
			rows = data ?? new List<ColumnsBase>();
			SelectedIndex = -1;
			var props = type.ColumnsType().GetProperties(BindingFlags.Public | BindingFlags.Instance)
				.Select(p => (p, a: p.GetCustomAttribute<GraphDisplayAttribute>()))
				.Where(x => x.a != null)
				.ToList();
			xProp = props.FirstOrDefault(x => (x.a.IsLineX || x.a.IsPointX) && x.p.PropertyType == typeof(DateTime)).p;
			yProps = props.Where(x => (x.a.IsLineY || x.a.IsPointY) && IsNumber(x.p.PropertyType)).Select(x => x.p).ToList();
			var selected = cboY.SelectedItem as string;
			cboY.Items.Clear();
			cboY.Items.AddRange(yProps.Select(x => (object)x.Name).ToArray());
			cboY.Visible = yProps.Count > 1;
			if (cboY.Items.Count > 0) cboY.SelectedIndex = selected == null ? 0 : Math.Max(0, cboY.Items.IndexOf(selected));
			DrawPoints();
		}

		/// <summary>Marks the point of the row.</summary>
		public void HighLightGraph(int index)
		{
			for (var i = 0; i < points.Count; i++)
			{
				points.Colors[i] = i == index ? Color.Red : Color.Empty;
			}
			points.Invalidate();
		}

		private void DrawPoints()
		{
			points.Clear();
			var yProp = cboY.SelectedIndex >= 0 ? yProps[cboY.SelectedIndex] : null;
			points.XValues.DateTime = xProp != null;
			if (yProp == null) return;
			foreach (var (row, i) in rows.AndIndex())
			{
				var x = xProp != null ? ((DateTime)xProp.GetValue(row)).ToOADate() : i;
				var y = yProp.GetValue(row);
				if (y == null) points.AddNull(x);
				else points.Add(x, Convert.ToDouble(y));
			}
		}

		private static bool IsNumber(Type t)
		{
			t = Nullable.GetUnderlyingType(t) ?? t;
			return t == typeof(double) || t == typeof(int) || t == typeof(float) || t == typeof(long) || t == typeof(decimal);
		}
	}
}
