using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMLib.AppDashBoards
{
	/// <summary>What an app window tells its dashboard.</summary>
	public enum UpdateActionType
	{
		UpdateDraw,
		McSelect,
		/// <summary>A button of the app was pressed (e.g. update).</summary>
		Click,
	}

	/// <summary>An update an app on a dashboard passes to the others (machines, period).</summary>
	public class UpdateActionArgs : EventArgs
	{
		public UpdateActionArgs(UpdateActionType type, List<string> mcIdList, AppDashboardSeq sender)
		{
			Type = type;
			McIdList = mcIdList ?? new List<string>();
			Sender = sender;
		}

		public UpdateActionType Type { get; }
		public List<string> McIdList { get; set; }
		public AppDashboardSeq Sender { get; }
		public DateTime StartDate { get; set; }
		public DateTime EndDate { get; set; }
	}

	/// <summary>A request to open the time chart of a machine in a period.</summary>
	public class OpenTimeChartActionArgs : EventArgs
	{
		public OpenTimeChartActionArgs()
		{
		}

		public OpenTimeChartActionArgs(string mcId, DateTime startDate, DateTime endDate, AppDashboardSeq sender)
		{
			McId = mcId;
			StartDate = startDate;
			EndDate = endDate;
			Sender = sender;
		}

		/// <summary>The app that asks (its dashboard opens the chart).</summary>
		public AppDashboardSeq Sender { get; set; }

		public string McId { get; set; } = "";
		public DateTime StartDate { get; set; }
		public DateTime EndDate { get; set; }
	}

	/// <summary>
	/// Joins an app window to a dashboard: its settings (kept by the dashboard, or the app's own
	/// when it stands alone) and the updates it passes to the dashboard's other apps.
	/// </summary>
	public class AppDashboardSeq
	{
		private Func<ConfigBase> createConfig;

		/// <summary>The dashboard passes an update on to its apps (set by the dashboard).</summary>
		public Action<UpdateActionArgs> UpdateActionHandler { get; set; }

		/// <summary>The dashboard opens a time chart (set by the dashboard; false: not handled).</summary>
		public Func<OpenTimeChartActionArgs, bool> OpenTimeChartHandler { get; set; }

		/// <summary>Whether the app offers "add to dashboard".</summary>
		public Func<bool> AddDashboardBtnVisible { get; set; } = () => true;

		/// <summary>The app's settings when it stands alone.</summary>
		public Func<ConfigBase> GetAppConfig { get; set; }

		/// <summary>The app's settings on the dashboard.</summary>
		public ConfigBase Config { get; private set; }

		/// <summary>Stored settings of the app on the dashboard (ini text).</summary>
		public string ConfigText { get; set; } = "";

		public void CreateConfig(Func<ConfigBase> create)
		{
			createConfig = create;
			Config = create();
		}

		/// <summary>Loads the stored settings into <see cref="Config"/>.</summary>
		public void LoadConfigAct()
		{
			if (Config == null) return;
			if (ConfigText.IsNullOrEmpty() == false)
			{
				using (var ini = new IniOnMemory())
				{
					ini.FromBytes(System.Text.Encoding.UTF8.GetBytes(ConfigText));
					Config.Read(ini);
				}
			}
			else if (GetAppConfig?.Invoke() is ConfigBase app)
			{
				Config.CopyFrom(app);
			}
		}

		public void UpdateAction(UpdateActionArgs args) => UpdateActionHandler?.Invoke(args);

		public bool OpenTimeChartAction(OpenTimeChartActionArgs args) => OpenTimeChartHandler?.Invoke(args) ?? false;
	}

	/// <summary>The "add to dashboard / edit dashboard" buttons of an app window.</summary>
	public class EditDashboardCtrl : UserControl
	{
		private readonly Controls.KmButton button = new Controls.KmButton { Dock = DockStyle.Fill, Text = "Dashboard" };

		public EditDashboardCtrl()
		{
			Controls.Add(button);
			button.Click += (_, _) => EditDashboard(this, EventArgs.Empty);
		}

		public event EventHandler EditDashboard = delegate { };

		public AppDashboardSeq DashboardSeq { get; set; }
	}
}
