using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GalleVio;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMVL;
using Ralvero.VALVARIO.KMVL.AppDashboards;

namespace Ralvero.VALVARIO.ViewerPluginBase
{
	/// <summary>What a plug-in can ask of the running viewer.</summary>
	public interface IViewer : IViewerBase
	{
		/// <summary>The signed-in server connection.</summary>
		WebService Service { get; }

		DbManager DbManager { get; }

		/// <summary>What the server told about itself and the user at sign-in.</summary>
		ServerInfo ServerInfo { get; }

		/// <summary>The user's documents folder of the viewer.</summary>
		string DocPath { get; }

		/// <summary>The viewer's settings.</summary>
		ViewerConfigBase Config { get; }

		/// <summary>The machines the user can see.</summary>
		List<MachineInfo> MachineInfos { get; }

		List<MachineInfo> GetMachineInfos(bool reload);

		MachineInfo GetMachineInfo(string mcId);

		/// <summary>Opens a window inside the viewer's main window.</summary>
		void AddChildForm(Form form);

		/// <summary>Opens the cut result of a machine from a time (toolNo -1: all tools).</summary>
		void ShowCutResultForm(MachineInfo mc, DateTime cutBeginDate, int toolNo);

		/// <summary>Adds an app to the user's dashboard.</summary>
		void AddDashboardApp(DashboardAppType type);
	}

	/// <summary>
	/// The plug-ins' entry to the running viewer. The viewer's plug-in manager sets
	/// <see cref="Viewer"/> before it starts the plug-ins.
	/// </summary>
	public static class Program
	{
		private static IViewer _Viewer;

		public static IViewer Viewer
		{
			get => _Viewer;
			set
			{
				_Viewer = value;
				KMVL.Program.Viewer = value;
			}
		}

		public static string Name => Viewer?.Name ?? Application.ProductName;

		public static bool IsDesignMode => KMVL.Program.IsDesignMode;

		public static MsgBoxButtons ShowErrMsgBox(string message) => ShowErrMsgBox(message, MsgBoxButtons.OK);

		public static MsgBoxButtons ShowErrMsgBox(string message, MsgBoxButtons buttons)
			=> MsgBox.Show(message, Name, buttons, MessageBoxIcon.Error);

		public static MsgBoxButtons ShowErrMsgBox(MsgBoxButtons buttons) => ShowErrMsgBox(LastError?.Message ?? "", buttons);

		public static MsgBoxButtons ShowErrMsgBox(Exception x) => ShowErrMsgBox(x?.Message ?? "");

		/// <summary>Shows the error without waiting for the user.</summary>
		public static void ShowErrMsgBoxAsync(string message)
		{
			var form = Application.OpenForms.Count > 0 ? Application.OpenForms[0] : null;
			if (form == null) ShowErrMsgBox(message);
			else form.BeginInvoke((System.Action)(() => ShowErrMsgBox(message)));
		}

		/// <summary>The last error recorded (the viewer's and the libraries' one place), or thrown through <see cref="ThrowException(string)"/>.</summary>
		public static Exception LastError
		{
			get => Ralvero.Common.Data.Err.Common.LastErr;
			set => Ralvero.Common.Data.Err.Common.SetErr(value);
		}

		public static void ThrowException(string message)
		{
			LastError = new InvalidOperationException(message);
			throw LastError;
		}

		/// <summary>Throws the last recorded error again (a general failure when none was recorded).</summary>
		public static void ThrowException() => ThrowException(LastError?.Message ?? "The operation failed.");

		/// <summary>Throws the exception (with the message added to it when there is one).</summary>
		public static void ThrowException(Exception x, string message)
		{
			LastError = string.IsNullOrEmpty(message) ? x : new InvalidOperationException(x.Message + " " + message, x);
			throw LastError;
		}

		public static void ThrowCancel() => throw new OperationCanceledException();

		/// <summary>Adds a line to the viewer's log.</summary>
		public static void AddLog(string title, string message, bool important) => Log.Add(title, message, important);

		/// <summary>Records the error (the last error) and adds it to the log.</summary>
		public static void SetErr(Exception x) => LastError = x;
	}
}

namespace Ralvero.VALVARIO.ViewerPluginBase
{
	public static class ExceptionMixIn
	{
		/// <summary>Shows the error's message in the viewer's error box.</summary>
		public static MsgBoxButtons ShowErrMsgBox(this Exception x) => Program.ShowErrMsgBox(x);
	}
}
