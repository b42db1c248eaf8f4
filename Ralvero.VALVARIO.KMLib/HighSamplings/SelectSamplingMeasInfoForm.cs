using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.Operation;

namespace Ralvero.VALVARIO.KMLib.HighSamplings
{
	/// <summary>Which high-speed sampling measurement is picked, and the period it was looked for in.</summary>
	public class SelectSamplingConfig
	{
		public DateTime BeginDate { get; set; } = DateTime.Today.AddDays(-7);
		public DateTime EndDate { get; set; } = DateTime.Today;

		/// <summary>The measurement picked (null: none yet).</summary>
		public OperationHighSamplingMeasInfo SelectedMeasInfo { get; set; }

		public SelectSamplingConfig Clone() => (SelectSamplingConfig)MemberwiseClone();
	}

	/// <summary>
	/// Lists the measurements that a high-speed sampling setting took on its machine in a period
	/// and lets the user pick one (<see cref="CurrentConfig"/> holds it after OK).
	/// </summary>
	public class SelectSamplingMeasInfoForm : KmDialogBase
	{
		private readonly DateTimePicker dtpBegin = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 130, Dock = DockStyle.Left };
		private readonly DateTimePicker dtpEnd = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 130, Dock = DockStyle.Left };
		private readonly KmButton btnSearch = new KmButton { Text = "Search", Width = 100, Dock = DockStyle.Left };
		private readonly ListBox lstMeas = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
		private MachineInfo mcInfo;
		private HighSpeedSamplingDetail setting;

		public SelectSamplingMeasInfoForm()
		{
			var top = new Panel { Dock = DockStyle.Top, Height = 32, Padding = new Padding(4) };
			top.Controls.Add(btnSearch);
			top.Controls.Add(dtpEnd);
			top.Controls.Add(new Label { Text = "～", Width = 24, Dock = DockStyle.Left, TextAlign = ContentAlignment.MiddleCenter });
			top.Controls.Add(dtpBegin);
			pnlMain.Controls.Add(lstMeas);
			pnlMain.Controls.Add(top);
			AddOkCancelButtons(() =>
			{
				CurrentConfig.SelectedMeasInfo = lstMeas.SelectedItem is Entry e ? e.Info : null;
				CurrentConfig.BeginDate = dtpBegin.Value.Date;
				CurrentConfig.EndDate = dtpEnd.Value.Date;
				return CurrentConfig.SelectedMeasInfo != null;
			});
			btnSearch.Click += (_, _) => Search();
			lstMeas.DoubleClick += (_, _) => AcceptButton?.PerformClick();
			Size = new Size(480, 420);
			Text = "High-speed sampling";
		}

		/// <summary>The choice (a copy of the config given to Init until OK).</summary>
		public SelectSamplingConfig CurrentConfig { get; private set; } = new SelectSamplingConfig();

		/// <summary>Sets the period, the machine and the setting whose measurements are listed.</summary>
		public void Init(SelectSamplingConfig config, MachineInfo mc, HighSpeedSamplingDetail detail)
		{
			CurrentConfig = config.Clone();
			mcInfo = mc;
			setting = detail;
			dtpBegin.Value = CurrentConfig.BeginDate;
			dtpEnd.Value = CurrentConfig.EndDate;
		}

		protected override void OnShown(EventArgs e)
		{
			base.OnShown(e);
			Search();
		}

		/// <summary>The measurements of the setting in the period (runs begun from the first day to the end of the last).</summary>
		public static List<OperationHighSamplingMeasInfo> GetMeasInfos(MachineInfo mc, HighSpeedSamplingDetail detail, DateTime begin, DateTime end)
			=> OperationHighSamplingMeasInfo.Read(mc?.McId, begin.Date, end.Date.AddDays(1)).Where(x => x.CondId == detail?.Id).ToList();

		private void Search()
		{
			var found = Skin.Progress("", () => GetMeasInfos(mcInfo, setting, dtpBegin.Value, dtpEnd.Value));
			lstMeas.Items.Clear();
			lstMeas.Items.AddRange(found.OrderByDescending(x => x.MeasDateTime).Select(x => (object)new Entry(x)).ToArray());
			var selected = lstMeas.Items.Cast<Entry>().FirstOrDefault(x => x.Info.MeasDateTime == CurrentConfig.SelectedMeasInfo?.MeasDateTime);
			if (selected != null) lstMeas.SelectedItem = selected;
			else if (lstMeas.Items.Count > 0) lstMeas.SelectedIndex = 0;
		}

		private class Entry
		{
			public Entry(OperationHighSamplingMeasInfo info) => Info = info;
			public OperationHighSamplingMeasInfo Info { get; }
			public override string ToString() => Info.MeasDateTime.ToString("yyyy/MM/dd HH:mm:ss.fff") + "   (" + Info.CutBeginDate.ToString("yyyy/MM/dd HH:mm:ss") + ")";
		}
	}
}
