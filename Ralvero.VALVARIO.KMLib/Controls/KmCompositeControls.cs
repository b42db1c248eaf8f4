using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Configs;
using Steema.TeeChart;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.KMLib.Controls
{
	/// <summary>A button that writes a shortcut file of the window's settings (its owner writes it).</summary>
	public class OutputShortcutFileCtrl : UserControl
	{
		private readonly KmButton button = new KmButton { Dock = DockStyle.Fill, Text = "Shortcut" };

		public OutputShortcutFileCtrl()
		{
			Controls.Add(button);
			button.Click += (_, _) => OutputShortcut(this, EventArgs.Empty);
		}

		public event EventHandler OutputShortcut = delegate { };

		/// <summary>At least as wide as the button's text (the windows' designers give it an icon's width).</summary>
		protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified)
			=> base.SetBoundsCore(x, y, Math.Max(width, TextRenderer.MeasureText(button.Text, button.Font).Width + 16), height, specified);

		public bool FlatButtonEnabled { get; set; }

		public bool TextVisible
		{
			get => button.Text.Length > 0;
			set => button.Text = value ? "Shortcut" : "";
		}
	}

	/// <summary>
	/// A checked list with a button that fetches its items; the owner fills it on
	/// <see cref="GetButtonClick"/>.
	/// </summary>
	public class ItemsGetAndSelectCtrl : UserControl
	{
		private readonly CheckedListBox list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
		private readonly KmButton btnGet = new KmButton { Dock = DockStyle.Top, Height = 30 };

		public ItemsGetAndSelectCtrl()
		{
			Controls.Add(list);
			Controls.Add(btnGet);
			btnGet.Click += (_, _) => GetButtonClick(this, EventArgs.Empty);
			list.ItemCheck += (_, e) =>
			{
				if (IsSingleSelection == false || e.NewValue != CheckState.Checked) return;
				for (var i = 0; i < list.Items.Count; i++) if (i != e.Index && list.GetItemChecked(i)) list.SetItemChecked(i, false);
			};
			list.DoubleClick += (_, _) =>
			{
				if (list.SelectedIndex >= 0) ItemTextDoubleClick(this, new DataGridViewCellEventArgs(0, list.SelectedIndex));
			};
		}

		public event EventHandler GetButtonClick = delegate { };

		/// <summary>An item was double-clicked (RowIndex: its index).</summary>
		public event EventHandler<DataGridViewCellEventArgs> ItemTextDoubleClick = delegate { };

		/// <summary>Only one item can be checked.</summary>
		public bool IsSingleSelection { get; set; }

		[Browsable(true)]
		public override string Text
		{
			get => btnGet.Text;
			set => btnGet.Text = value;
		}

		public int ItemCount => list.Items.Count;

		public List<int> SelectedIndexes => list.CheckedIndices.Cast<int>().ToList();

		/// <summary>Fills the list with the texts (each item keeps its object as tag), none checked.</summary>
		public void SetItems<T>(List<string> texts, List<T> items)
		{
			list.Items.Clear();
			for (var i = 0; i < items.Count; i++)
			{
				list.Items.Add(new Entry(items[i], i < texts.Count ? texts[i] : null), false);
			}
		}

		/// <summary>Fills the list with the items (listed by their text), none checked.</summary>
		public void SetItems<T>(List<T> items) => SetItems(new List<string>(), items);

		public T GetTagOrDefault<T>(int index) => index >= 0 && index < list.Items.Count && ((Entry)list.Items[index]).Tag is T t ? t : default;

		public void SetChecks(List<bool> checks)
		{
			for (var i = 0; i < list.Items.Count; i++) list.SetItemChecked(i, i < checks.Count && checks[i]);
		}

		private class Entry
		{
			public Entry(object tag, string text)
			{
				Tag = tag;
				Text = text;
			}

			public object Tag { get; }
			public string Text { get; }
			public override string ToString() => Text ?? ItemsGetAndSelectCtrlMixIn.ItemText(Tag);
		}
	}

	public static class ItemsGetAndSelectCtrlMixIn
	{
		/// <summary>How an item is listed (its text, by default).</summary>
		public static Func<object, string> ItemTextFunc { get; set; } = x => x?.ToString() ?? "";

		public static string ItemText(object item) => ItemTextFunc(item);
	}

	/// <summary>Map styles of <see cref="KmMapView"/>.</summary>
	public enum MapType
	{
		Roadmap,
		Satellite,
		Hybrid,
		Terrain,
	}

	/// <summary>A pin on a <see cref="KmMapView"/>.</summary>
	public class MapMarker
	{
		internal KmMapView Map { get; set; }
		public LatLng LatLng { get; set; } = new LatLng();

		public void Move(double lat, double lng)
		{
			LatLng = new LatLng { Lat = lat, Lng = lng };
			Map?.Invalidate();
		}

		public void MoveToCenter()
		{
			if (Map != null) LatLng = Map.Center;
			Map?.Invalidate();
		}

		/// <summary>Whether the user may drag the pin (the web map's; kept).</summary>
		public bool Draggable { get; private set; }

		public void SetDraggable(bool draggable) => Draggable = draggable;
	}

	/// <summary>
	/// The map of machine positions. The web map is not part of this build: the view keeps the
	/// centre, zoom and pins and draws the pins' coordinates.
	/// </summary>
	public class KmMapView : UserControl
	{
		public MapType MapType { get; set; } = MapType.Roadmap;
		public LatLng Center { get; set; } = new LatLng();
		public double Zoom { get; set; } = 10;
		public List<MapMarker> Markers { get; } = new List<MapMarker>();

		/// <summary>Prepares the map.</summary>
		public Task Init() => Task.FromResult(0);

		public void MoveToMarker(MapMarker marker)
		{
			if (marker != null) Center = marker.LatLng;
			Invalidate();
		}

		public void MoveToMarker(MapMarker marker, double zoom)
		{
			Zoom = zoom;
			MoveToMarker(marker);
		}

		/// <summary>Adds a pin at the position.</summary>
		public MapMarker AddBasicMarker(double lat, double lng)
		{
			var marker = new MapMarker { Map = this, LatLng = new LatLng { Lat = lat, Lng = lng } };
			Markers.Add(marker);
			Invalidate();
			return marker;
		}

		/// <summary>The floor plans shown over the map.</summary>
		public List<GalleVio.SqlServerModel.FloorPlanInfo> FloorPlans { get; } = new List<GalleVio.SqlServerModel.FloorPlanInfo>();

		public void AddFloorPlan(GalleVio.SqlServerModel.FloorPlanInfo floorPlan) => FloorPlans.Add(floorPlan);

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			var y = 4;
			foreach (var m in Markers)
			{
				TextRenderer.DrawText(e.Graphics, $"{m.LatLng.Lat:0.000000}, {m.LatLng.Lng:0.000000}", Font, new Point(4, y), ForeColor);
				y += Font.Height + 2;
			}
		}
	}

	/// <summary>A grid of machine information with selectable columns and Excel output.</summary>
	public class McInfoGrid : UserControl
	{
		private readonly KmDataGridView dgv = new KmDataGridView { Dock = DockStyle.Fill, ReadOnly = true };

		public McInfoGrid()
		{
			Controls.Add(dgv);
			// The machine's key data, its target operation rate and its process ends this and last month.
			var names = new[] { "McId", "Name", "MajorType", "Company", "Factory", "LineName", "TargetOperationRate", "ThisMonthProcessEndCount", "LastMonthProcessEndCount" };
			foreach (var (name, i) in names.Select((x, i) => (x, i))) dgv.Columns.Add(name, App.ResStr?.Get(nameof(McInfoGrid), i + 1) ?? name);
			dgv.CellMouseDoubleClick += (_, e) => { if (e.RowIndex >= 0) CellDoubleClickAction?.Invoke(dgv, e); };
		}

		public Action<DataGridView, DataGridViewCellMouseEventArgs> CellDoubleClickAction { get; set; }
		public object AggData { get; set; }
		public bool AutoSizeEnabled { get; set; }
		public bool IsTransferredMcData { get; set; }
		public GalleVio.OperationRates.OperationRateThreshold OperationRateThreshold { get; set; }

		public List<DataGridViewColumn> DgvVisibleColumnList => dgv.Columns.Cast<DataGridViewColumn>().Where(x => x.Visible).ToList();

		public void DgvInit() => dgv.Init();

		public void DgvResizeFromDatas<T>(List<T> datas)
		{
		}

		/// <summary>One row a machine, its Tag the machine's data (what a double-click acts on).</summary>
		public void DrawDataGrid<T>(List<T> datas)
		{
			dgv.Rows.Clear();
			foreach (var d in datas.OfType<MachineInfoView.VisibleData>())
			{
				var k = d.InfoKey;
				dgv.Rows[dgv.Rows.Add(k.McId, k.Name, k.MajorType, k.Company, k.Factory, k.LineName, d.TargetOperationRate, d.ThisMonthProcessEndCount, d.LastMonthProcessEndCount)].Tag = d;
			}
		}

		public void SetClmVisible(List<string> names)
		{
			foreach (DataGridViewColumn c in dgv.Columns) c.Visible = names == null || names.Count == 0 || names.Contains(c.Name);
		}

		public void ShowClmSelectForm()
		{
		}

		/// <summary>Writes the visible grid to the sheet; true when something was written.</summary>
		public bool WriteWorksheet(OfficeOpenXml.ExcelWorksheet sheet)
		{
			var cols = DgvVisibleColumnList;
			for (var c = 0; c < cols.Count; c++) sheet.Cells[1, c + 1].Value = cols[c].HeaderText;
			for (var r = 0; r < dgv.Rows.Count; r++)
			{
				for (var c = 0; c < cols.Count; c++) sheet.Cells[r + 2, c + 1].Value = dgv.Rows[r].Cells[cols[c].Index].Value;
			}
			return dgv.Rows.Count > 0;
		}

		public void OutPutExcel()
		{
			using (var dlg = new SaveFileDialog { Filter = "Excel|*.xlsx", FileName = "Machines.xlsx" })
			{
				if (dlg.ShowDialog(this) != DialogResult.OK) return;
				using (var p = new OfficeOpenXml.ExcelPackage())
				{
					WriteWorksheet(p.Workbook.Worksheets.Add("Machines"));
					p.SaveAs(new System.IO.FileInfo(dlg.FileName));
				}
			}
		}
	}

	/// <summary>The torque–speed chart of a spindle.</summary>
	public class TorqueRevGraph : TChartEx
	{
		public void DrawGraph(List<TorqueChara> charas, bool unitIsKgf)
		{
			Series.Clear();
			var line = new Line(Chart);
			foreach (var c in charas.OrderBy(x => x.MainAxisRev))
			{
				line.Add(c.MainAxisRev, unitIsKgf ? c.Torque / Configs.TorqueChara.G : c.Torque);
			}
		}

		public Bitmap CreateGraphBitmap()
		{
			var bmp = new Bitmap(Math.Max(1, Width), Math.Max(1, Height));
			DrawToBitmap(bmp, new Rectangle(0, 0, bmp.Width, bmp.Height));
			return bmp;
		}
	}

	public static class TChartExMixIn
	{
		/// <summary>An image of the chart, scaled for printing.</summary>
		public static Bitmap CreateBitmapForPrint(Control chart, int scale, int lineWidth)
		{
			var bmp = new Bitmap(Math.Max(1, chart.Width), Math.Max(1, chart.Height));
			chart.DrawToBitmap(bmp, new Rectangle(0, 0, bmp.Width, bmp.Height));
			return bmp;
		}
	}
}
