using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.LoadViews;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Work;

namespace Ralvero.VALVARIO.KMV.LoadResultForms
{
	/// <summary>
	/// The settings panel of the load-result window: graph, machine(s), period, grouping, tool and the
	/// target operation rate, with the "draw" and "back" buttons.
	/// </summary>
	public class LoadResultConfigEditor : UserControl
	{
		private readonly ComboBox cboGraphType = NewCombo();
		private readonly ComboBox cboTargetMc = NewCombo();
		private readonly CheckedListBox lstAddMcs = new CheckedListBox { Dock = DockStyle.Top, Height = 110, CheckOnClick = true, IntegralHeight = false };
		private readonly DateTimePicker dtpBegin = NewDate();
		private readonly DateTimePicker dtpEnd = NewDate();
		private readonly ComboBox cboAggregateType = NewCombo();
		private readonly CheckBox chkShift = NewCheck();
		private readonly CheckBox chkAutoUpdate = NewCheck();
		private readonly NumericUpDown numToolNo = new NumericUpDown { Dock = DockStyle.Top, Minimum = -1, Maximum = 9999 };
		private readonly NumericUpDown numTargetRate = new NumericUpDown { Dock = DockStyle.Top, Minimum = 0, Maximum = 100, DecimalPlaces = 1 };
		private readonly KmButton btnRefresh = new KmButton { Dock = DockStyle.Top, Height = 34 };
		private readonly KmButton btnBack = new KmButton { Dock = DockStyle.Top, Height = 30 };
		private readonly Dictionary<Control, Label> labels = new Dictionary<Control, Label>();
		private LoadResultConfig config = new LoadResultConfig();
		private bool drawing;

		public LoadResultConfigEditor()
		{
			var rows = new Control[] { cboGraphType, cboTargetMc, lstAddMcs, dtpBegin, dtpEnd, cboAggregateType, chkShift, chkAutoUpdate, numToolNo, numTargetRate };
			Padding = new Padding(6);
			foreach (var c in rows.Reverse())
			{
				Controls.Add(c);
				var lbl = new Label { Dock = DockStyle.Top, Height = 22, TextAlign = ContentAlignment.BottomLeft };
				labels[c] = lbl;
				Controls.Add(lbl);
			}
			foreach (var c in rows)
			{
				switch (c)
				{
					case ComboBox cbo: cbo.SelectedIndexChanged += Ctl_Changed; break;
					case DateTimePicker dtp: dtp.ValueChanged += Ctl_Changed; break;
					case CheckBox chk: chk.CheckedChanged += Ctl_Changed; break;
					case CheckedListBox lst: lst.ItemCheck += (s, e) => BeginInvoke(new Action(() => Ctl_Changed(s, e))); break;
					case NumericUpDown num when num != numTargetRate: num.ValueChanged += Ctl_Changed; break;
				}
			}
			numTargetRate.ValueChanged += (_, _) =>
			{
				if (drawing) return;
				TargetOperationRateChanged(this, (double)numTargetRate.Value);
			};
			btnRefresh.Click += (_, _) => RefreshClick(this, EventArgs.Empty);
			btnBack.Click += (_, _) =>
			{
				if ((DestConfigs?.Count ?? 0) > 0) BefConfigDraw(this, EventArgs.Empty);
			};
			McInfos = new Lazy<List<MachineInfo>>(() => Program.DbManager.GetMcList());
		}

		private static ComboBox NewCombo() => new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };

		/// <summary>
		/// Makes the rows of the drop-down list as high as their texts: Mono makes them as high as the font, while Japanese
		/// text is drawn in a fallback font of higher lines, and it leaves out a line that does not fit its row whole.
		/// </summary>
		private static void FitItemHeight(ComboBox cbo)
			=> cbo.ItemHeight = cbo.Items.Cast<object>().Select(x => TextRenderer.MeasureText(cbo.GetItemText(x), cbo.Font).Height).Append(cbo.ItemHeight).Max();

		private static DateTimePicker NewDate() => new DateTimePicker { Dock = DockStyle.Top, Format = DateTimePickerFormat.Custom, CustomFormat = "yyyy/MM/dd HH:mm" };

		private static CheckBox NewCheck() => new CheckBox { Dock = DockStyle.Top, Height = 26 };

		/// <summary>"Back" is asked for (the window takes the last settings off <see cref="DestConfigs"/>).</summary>
		public event EventHandler BefConfigDraw = delegate { };

		/// <summary>"Draw" is asked for.</summary>
		public event EventHandler RefreshClick = delegate { };

		/// <summary>The settings changed (the window updates its title and buttons).</summary>
		public event EventHandler ConfigChanged = delegate { };

		/// <summary>A control changed (the window's editor copies the controls into the settings).</summary>
		public event EventHandler<ConfigCtlChangeEventArgs> CtlChange = delegate { };

		/// <summary>The window hands its result over (to read the target-rate of the shown machine).</summary>
		public event EventHandler<Ralvero.Common.EventArgs<LoadResult>> ResultReq = delegate { };

		/// <summary>The user changed the target operation rate.</summary>
		public event EventHandler<double> TargetOperationRateChanged = delegate { };

		public LoadResultFormSeq LoadResultSeq { get; set; }
		public bool HasExternalConfig { get; set; }
		public bool IsEditOnlyMode { get; set; }
		public bool ToolIsH { get; set; }

		/// <summary>The machines the user can choose (read once).</summary>
		public Lazy<List<MachineInfo>> McInfos { get; private set; }

		/// <summary>The settings drawn before (for "back").</summary>
		public Stack<LoadResultConfig> DestConfigs { get; set; }

		/// <summary>The graphs offered.</summary>
		public List<LoadGraphType> GraphTypes => LoadResultSeq?.GraphTypes ?? LoadResultFormSeq.DrawableTypes;

		/// <summary>The settings being edited; the machines are replaced by the full records of the same ids.</summary>
		public LoadResultConfig Config
		{
			get => config;
			set
			{
				config = value ?? new LoadResultConfig();
				config.GraphType = GraphTypes.ValidateValue(config.GraphType);
				var all = McInfos.Value;
				config.TargetMc = all.FirstOrDefault(x => x.McId == config.TargetMc?.McId) ?? all.FirstOrDefault() ?? config.TargetMc;
				var adds = config.AddMcList.Select(a => all.FirstOrDefault(x => x.McId == a.McId) ?? a).ToList();
				config.AddMcList.Clear();
				config.AddMcList.AddRange(adds);
				Draw();
			}
		}

		/// <summary>Sets the texts and the choices.</summary>
		public void Init()
		{
			labels[cboGraphType].Text = ResStr(1);
			labels[cboTargetMc].Text = ResStr(2);
			labels[lstAddMcs].Text = ResStr(3);
			labels[dtpBegin].Text = ResStr(4);
			labels[dtpEnd].Text = ResStr(5);
			labels[cboAggregateType].Text = ResStr(6);
			chkShift.Text = ResStr(7);
			chkAutoUpdate.Text = ResStr(8);
			labels[numToolNo].Text = ResStr(9);
			labels[numTargetRate].Text = ResStr(10);
			btnRefresh.Text = ResStr(11);
			btnBack.Text = ResStr(12);
			labels[chkShift].Height = labels[chkAutoUpdate].Height = 4;

			if (Program.IsDesignMode || Program.DbManager == null) return;
			drawing = true;
			try
			{
				cboGraphType.Items.Set(GraphTypes, x => x.Name(""));
				cboTargetMc.Items.Set(McInfos.Value, x => x.Name);
				lstAddMcs.Items.Clear();
				foreach (var mc in McInfos.Value) lstAddMcs.Items.Add(new Nameable<MachineInfo>(mc.Name, mc));
				cboAggregateType.Items.Set(Enum.GetValues(typeof(LoadAggregateType)).Cast<LoadAggregateType>().ToList(), x => x.Name());
				foreach (var cbo in new[] { cboGraphType, cboTargetMc, cboAggregateType }) FitItemHeight(cbo);
			}
			finally
			{
				drawing = false;
			}
		}

		/// <summary>Puts the buttons into the window's panel under the settings.</summary>
		public void SetConfigToolParent(Control parent)
		{
			parent.Controls.Add(btnBack);
			parent.Controls.Add(btnRefresh);
		}

		/// <summary>The volume graph switched the path.</summary>
		public void SetPathIndex(int pathIndex) => Config.ToolNo = Config.ToolNo;

		/// <summary>Shows the settings (drawn: a graph shows them now).</summary>
		public void Draw(bool drawn = false)
		{
			ConfigToCtl();
			btnBack.Enabled = (DestConfigs?.Count ?? 0) > 0;
			if (drawn) ConfigChanged(this, EventArgs.Empty);
		}

		public void ConfigToCtl()
		{
			if (cboGraphType.Items.Count == 0) return;
			drawing = true;
			try
			{
				cboGraphType.SelectItem(Config.GraphType);
				cboTargetMc.SelectedIndex = McInfos.Value.FindIndex(x => x.McId == Config.TargetMc?.McId);
				for (var i = 0; i < lstAddMcs.Items.Count; i++)
				{
					var mc = ((Nameable<MachineInfo>)lstAddMcs.Items[i]).Value;
					lstAddMcs.SetItemChecked(i, Config.AddMcList.Any(x => x.McId == mc.McId));
				}
				dtpBegin.Value = Clamp(Config.BeginDate);
				dtpEnd.Value = Clamp(Config.EndDate);
				cboAggregateType.SelectItem(Config.AggregateType);
				chkShift.Checked = Config.EnableDayNightShiftTime;
				chkAutoUpdate.Checked = Config.IsAutoUpdate;
				numToolNo.Value = Math.Max(numToolNo.Minimum, Math.Min(numToolNo.Maximum, Config.ToolNo));
				lstAddMcs.Enabled = Config.GraphType == LoadGraphType.TimeChart;
				numTargetRate.Enabled = Config.GraphType == LoadGraphType.Operation;
				numTargetRate.Value = (decimal)Math.Max(0, Math.Min(100, TargetRate()));
			}
			finally
			{
				drawing = false;
			}
		}

		private static DateTime Clamp(DateTime d) => d < DateTimePicker.MinimumDateTime ? DateTime.Today : d;

		/// <summary>The stored target operation rate of the target machine (0 when unknown).</summary>
		private double TargetRate()
		{
			var id = Config.TargetMc?.McId;
			if (string.IsNullOrEmpty(id) || Program.Service == null || Program.Service.IsConnected == false) return 0;
			return Skin.ExceptionResult(() => Program.Service.GetMcTargetOperationRates(new List<string> { id })).Value?.ValueOrDefault(id, 0) ?? 0;
		}

		public void CtlToConfig()
		{
			if (cboGraphType.Items.Count == 0) return;
			Config.GraphType = cboGraphType.SelectedItem<LoadGraphType>();
			var mc = cboTargetMc.SelectedIndex >= 0 ? McInfos.Value[cboTargetMc.SelectedIndex] : Config.TargetMc;
			Config.TargetMc = mc;
			Config.AddMcList.Clear();
			if (Config.GraphType == LoadGraphType.TimeChart)
			{
				Config.AddMcList.AddRange(lstAddMcs.CheckedItems.Cast<Nameable<MachineInfo>>().Select(x => x.Value).Where(x => x.McId != mc?.McId));
			}
			Config.BeginDate = dtpBegin.Value;
			Config.EndDate = dtpEnd.Value;
			Config.AggregateType = cboAggregateType.SelectedItem<LoadAggregateType>();
			Config.EnableDayNightShiftTime = chkShift.Checked;
			Config.IsAutoUpdate = chkAutoUpdate.Checked;
			Config.ToolNo = (int)numToolNo.TypedValue();
		}

		public void ValidateConfig() => Config.Validate();

		private void Ctl_Changed(object sender, EventArgs e)
		{
			if (drawing) return;
			CtlChange(this, new ConfigCtlChangeEventArgs(sender));
			ConfigChanged(this, EventArgs.Empty);
		}

		private static string ResStr(int no) => Program.ResStr?.Get(nameof(LoadResultConfigEditor), no) ?? "";
	}
}
