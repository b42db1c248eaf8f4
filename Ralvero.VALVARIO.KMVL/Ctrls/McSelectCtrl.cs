using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.AzureDb;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.KMVL.Ctrls
{
	/// <summary>Where past processes are looked for: a machine and a period (from the first day to the last, both included).</summary>
	public class ProcessSearchConfig
	{
		public MachineInfo McInfo { get; set; }
		public DateTime StartDate { get; set; } = DateTime.Today.AddDays(-7);
		public DateTime EndDate { get; set; } = DateTime.Today;
	}

	/// <summary>
	/// A wizard page that picks a machine, a period and one process started in it (the derived
	/// page says how processes are found, which machines are offered and which page comes next).
	/// </summary>
	public class McSelectCtrl : KmNavigationPage
	{
		protected LinerPanel lpMcSelect = new LinerPanel { Dock = DockStyle.Top, Height = 36, Name = "lpMcSelect" };
		private readonly ComboBox cboMc = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 320 };
		private readonly LinerPanel lpDate = new LinerPanel { Dock = DockStyle.Top, Height = 36, Name = "lpDate" };
		private readonly DateTimePicker dtpStart = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 130 };
		private readonly DateTimePicker dtpEnd = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 130 };
		private readonly KmButton btnSearch = new KmButton { Text = "Search", Width = 100 };
		private readonly ListBox lstProcess = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
		private List<ProcessStart> processes = new List<ProcessStart>();
		private bool drawing;

		public McSelectCtrl()
		{
			lpMcSelect.Controls.Add(cboMc);
			lpDate.Controls.Add(dtpStart);
			lpDate.Controls.Add(new Label { Text = "～", Width = 24, TextAlign = ContentAlignment.MiddleCenter });
			lpDate.Controls.Add(dtpEnd);
			lpDate.Controls.Add(btnSearch);
			pnlMain.Controls.Add(lstProcess);
			pnlMain.Controls.Add(lpDate);
			pnlMain.Controls.Add(lpMcSelect);
			cboMc.SelectedIndexChanged += (_, _) =>
			{
				if (drawing) return;
				SearchConfig.McInfo = cboMc.SelectedItem as MachineInfo;
				RefreshProcessList();
			};
			btnSearch.Click += (_, _) =>
			{
				SearchConfig.StartDate = dtpStart.Value.Date;
				SearchConfig.EndDate = dtpEnd.Value.Date;
				RefreshProcessList();
			};
			lstProcess.DoubleClick += (_, _) => { if (CanUseNextButton && SelectedProcessStart != null) GoForward(); };
			cboMc.Format += (_, e) => e.Value = (e.ListItem as MachineInfo)?.McStr(" ") ?? "";
			lstProcess.Format += (_, e) => e.Value = (e.ListItem as ProcessStart)?.StartDate.ToString("yyyy/MM/dd HH:mm:ss") ?? "";
		}

		/// <summary>The machine and period looked in.</summary>
		public ProcessSearchConfig SearchConfig { get; private set; } = new ProcessSearchConfig();

		/// <summary>Finds the processes of the machine in the period.</summary>
		protected virtual Func<ProcessSearchConfig, List<ProcessStart>> SearchProcessStartFunc => _ => new List<ProcessStart>();

		/// <summary>The machines offered.</summary>
		protected virtual Func<List<MachineInfo>> GetValidMcInfos => () => new List<MachineInfo>();

		/// <summary>The page that follows for the chosen process (null: stay).</summary>
		protected virtual Func<ProcessSearchConfig, Control> GetNextPage => _ => null;

		/// <summary>The process picked (null: none).</summary>
		public ProcessStart SelectedProcessStart => lstProcess.SelectedItem as ProcessStart;

		/// <summary>Offers the machines (the given one selected, else the first) and the period (default: the last week).</summary>
		public void Init(MachineInfo mcInfo, ProcessSearchConfig config)
		{
			if (config != null) SearchConfig = config;
			var mcs = GetValidMcInfos() ?? new List<MachineInfo>();
			drawing = true;
			cboMc.Items.Clear();
			cboMc.Items.AddRange(mcs.Cast<object>().ToArray());
			drawing = false;
			SearchConfig.McInfo = mcs.FirstOrDefault(x => x.McId == (mcInfo ?? SearchConfig.McInfo)?.McId) ?? mcInfo ?? SearchConfig.McInfo ?? mcs.FirstOrDefault();
			ConfigToCtl();
		}

		/// <summary>Searches the processes of the machine in the period again.</summary>
		public void RefreshProcessList()
		{
			ConfigToCtl();
			processes = SearchConfig.McInfo == null ? new List<ProcessStart>() : SearchProcessStartFunc(SearchConfig) ?? new List<ProcessStart>();
			lstProcess.Items.Clear();
			lstProcess.Items.AddRange(processes.Cast<object>().ToArray());
			Draw();
		}

		/// <summary>Selects the process that started at the time (nothing when none did).</summary>
		public void SelectProcessStart(DateTime startDate)
		{
			var found = processes.FirstOrDefault(x => x.StartDate == startDate);
			lstProcess.SelectedItem = found;
		}

		/// <summary>Goes on to the next page for the chosen process.</summary>
		public override void GoForward()
		{
			if (SelectedProcessStart == null) return;
			var next = GetNextPage(SearchConfig);
			if (next != null) NavigationFrame?.Navigate(next);
		}

		private void ConfigToCtl()
		{
			drawing = true;
			var mc = cboMc.Items.Cast<MachineInfo>().FirstOrDefault(x => x.McId == SearchConfig.McInfo?.McId);
			if (mc == null && SearchConfig.McInfo != null)
			{
				cboMc.Items.Add(SearchConfig.McInfo);
				mc = SearchConfig.McInfo;
			}
			cboMc.SelectedItem = mc;
			dtpStart.Value = SearchConfig.StartDate.Date;
			dtpEnd.Value = SearchConfig.EndDate.Date;
			drawing = false;
		}
	}
}
