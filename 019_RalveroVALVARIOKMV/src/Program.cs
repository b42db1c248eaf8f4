using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.AutoVersionUp;
using Ralvero.VALVARIO.KMLib.DevMngs;
using Ralvero.VALVARIO.KMV.AdminFuncs;
using Ralvero.VALVARIO.KMV.Analysis;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.Forms;
using Ralvero.VALVARIO.KMV.ManualForms;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// The viewer's start and its shared state: the settings (read from and written to ini files
	/// beside the program), the string table, the server connection, the device and data managers,
	/// the plug-ins, and the main window.
	/// </summary>
	public static class Program
	{
		/// <summary>A menu to open once the viewer has started (command line "/menu:ID").</summary>
		public class StartupUriInfo
		{
			public string MenuId { get; set; } = "";
			public bool HasMenuId => MenuId.IsNullOrEmpty().Not();
		}

		public static string Name => Application.ProductName;

		/// <summary>True inside the forms designer (never while the program runs).</summary>
		public static bool IsDesignMode => System.ComponentModel.LicenseManager.UsageMode == System.ComponentModel.LicenseUsageMode.Designtime;

		public static string ExePath { get; private set; } = AppDomain.CurrentDomain.BaseDirectory;
		public static string ExeResourcesPath => Path.Combine(ExePath, "Resources");
		public static string DocPath { get; private set; } = "";
		public static string QualityDataSaveDir => Path.Combine(DocPath, "QualityData");

		/// <summary>Settings read at the start; what the user edits goes to <see cref="EditedConfig"/>.</summary>
		public static ViewerConfig Config { get; private set; } = new ViewerConfig();

		/// <summary>Settings as edited in this run; written when the viewer ends.</summary>
		public static ViewerConfig EditedConfig { get; private set; } = new ViewerConfig();

		public static ResString ResStr { get; private set; }
		public static WebService Service { get; private set; }
		public static DevMng DevMng { get; private set; }
		public static DbManager DbManager { get; private set; }
		public static PluginMng PluginMng { get; private set; }
		public static SelfAutoVersionUpSeq SelfAutoVersionUpSeq { get; private set; }
		public static Manual Manual { get; private set; }
		public static AdminFunctionsSeq AdminFunctionsSeq { get; private set; }
		public static MenuNeckProcessConfig MenuNeckProcessConfig { get; private set; }
		/// <summary>The automatic history export's settings, kept with the viewer's settings.</summary>
		public static HistoryExportConfig HistoryExportConfig => EditedConfig.HistoryExport;
		public static MainForm MainForm { get; private set; }

		public static StartupUriInfo StartupUri { get; } = new StartupUriInfo();
		public static string ShareFilePath { get; private set; } = "";
		public static bool ShareFileEnabled => ShareFilePath.IsNullOrEmpty().Not() && File.Exists(ShareFilePath);

		/// <summary>Only write the menu information file ("/menuinfo").</summary>
		public static bool IsMenuInfoFileCreateOnly { get; private set; }

		/// <summary>Start the viewer again once the main window has closed.</summary>
		public static bool RestartEnabled { get; set; }

		public static string MasterId { get; set; } = "";
		public static bool IsMaster => Service != null && Service.IsConnected && Service.IsMasterId();
		public static List<string> AuthorizedDomainList { get; set; } = new List<string>();
		public static ReadOnlyCollection<string> DisableAppMenuIds { get; set; } = new List<string>().AsReadOnly();

		/// <summary>The string table beside the program (the texts of the windows, "Section_No_Language,text" a line).</summary>
		public const string StringTableFileName = "Ralvero.VALVARIO.KMV.string.txt";

		/// <summary>The last error recorded, here or by the libraries (Skin.ExceptionResult).</summary>
		public static Exception LastError => Ralvero.Common.Data.Err.Common.LastErr;

		[STAThread]
		public static int Main(string[] args)
		{
			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(false);
			Application.ThreadException += (_, e) => ShowErrMsgBox(e.Exception);
			Init(args);
			if (IsMenuInfoFileCreateOnly)
			{
				// Only the menu information file is wanted: sign in and build the menu, then end.
				MainForm = new MainForm();
				Application.Run(MainForm);
				return 0;
			}

			do
			{
				RestartEnabled = false;
				MainForm = new MainForm();
				Run(MainForm);
				EditedConfig.Write();
				Config.CopyFrom(EditedConfig);
			} while (RestartEnabled);

			Term();
			return 0;
		}

		/// <summary>
		/// Runs the main window's messages. An error that leaves the loop is shown as ThreadException shows one, and the
		/// window goes on: on Mono a button pressed with Enter runs outside the window procedure that raises ThreadException.
		/// </summary>
		private static void Run(Form form)
		{
			while (true)
			{
				try
				{
					Application.Run(form);
					return;
				}
				catch (Exception x) when (form.IsDisposed.Not())
				{
					ShowErrMsgBox(x);
				}
				catch (ObjectDisposedException) when (form.IsDisposed)
				{
					// Closed while it was being shown (MainForm_Load ends or restarts the viewer): Mono's loop then
					// touches the disposed window, and lists it again in Application.OpenForms; disposing it once more
					// takes it off, so that the next start's windows are the viewer's (plug-ins post their boxes through them).
					// The end's quit message is taken here, else the next start's sign-in dialog takes it and closes at once.
					form.Dispose();
					Application.DoEvents();
					return;
				}
			}
		}

		/// <summary>
		/// Creates what the viewer runs on. Split from Main so that tests start the same way.
		/// </summary>
		public static void Init(string[] args)
		{
			ReadCommandLine(args ?? new string[0]);
			DocPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), Name);
			Directory.CreateDirectory(DocPath);
			ResStr = new ResString(Properties.Resources.ResourceManager, StringTableFileName);

			Config = new ViewerConfig();
			Config.Read();
			Config.Validate();
			ResString.Language = Config.App.Language;
			EditedConfig = (ViewerConfig)Config.Clone();

			Service = new WebService();
			App.DocPath = DocPath;
			App.Service = Service;
			App.ResStr = ResStr;
			App.AppValues = EditedConfig.AppValues;
			DevMng = new DevMng();
			DbManager = new DbManager(Service);
			KMLib.ToolRelated.ToolsEditForm.DbManager = DbManager;
			SelfAutoVersionUpSeq = new SelfAutoVersionUpSeq(Service, ExePath);
			Manual = new Manual();
			AdminFunctionsSeq = new AdminFunctionsSeq();
			MenuNeckProcessConfig = new MenuNeckProcessConfig();
			PluginMng = new PluginMng();
			PluginMng.Load(ExePath);
		}

		/// <summary>Ends the plug-ins and the server connection.</summary>
		public static void Term()
		{
			PluginMng?.Term();
			Skin.ExceptionIgnore(() => Service?.Logout());
		}

		private static void ReadCommandLine(string[] args)
		{
			foreach (var arg in args)
			{
				if (arg.StartsWith("/menu:", StringComparison.OrdinalIgnoreCase))
				{
					StartupUri.MenuId = arg.Substring("/menu:".Length);
				}
				else if (arg.Equals("/menuinfo", StringComparison.OrdinalIgnoreCase))
				{
					IsMenuInfoFileCreateOnly = true;
				}
				else if (arg.EndsWith(".komv", StringComparison.OrdinalIgnoreCase) || arg.EndsWith(".koms", StringComparison.OrdinalIgnoreCase))
				{
					ShareFilePath = Path.GetFullPath(arg);
				}
			}
		}

		/// <summary>Opens a window inside the main window; a window that fails to open is closed (no tab is left for it).</summary>
		public static void AddChildForm(Form form)
		{
			try
			{
				if (form.MdiParent == null && MainForm != null && MainForm.IsMdiContainer)
				{
					form.MdiParent = MainForm;
				}
				// The window is made before it is shown: Mono raises Load of a window shown without one while making it, before
				// InvokeRequired knows the window's thread, so the controls a task started in Load shows were made (never drawn) on that task.
				_ = form.Handle;
				form.Show();
				form.Activate();
			}
			catch
			{
				form.Dispose();
				throw;
			}
		}

		public static void SetErr(Exception x) => Ralvero.Common.Data.Err.Common.SetErr(x);

		public static void AddLog(params object[] items)
		{
			Log.Add(string.Join(" ", items.Select(x => x?.ToString() ?? "")));
		}

		public static void AddLog(string text, bool isError)
		{
			Log.Add(text);
		}

		public static MsgBoxButtons ShowErrMsgBox() => ShowErrMsgBox(LastError);

		public static MsgBoxButtons ShowErrMsgBox(MsgBoxButtons buttons) => ShowErrMsgBox(LastError?.Message ?? "", buttons);

		public static MsgBoxButtons ShowErrMsgBox(Exception x) => ShowErrMsgBox(x, MsgBoxButtons.OK);

		public static MsgBoxButtons ShowErrMsgBox(Exception x, MsgBoxButtons buttons)
		{
			if (x != null && x is not OperationCanceledException)
			{
				SetErr(x);
			}
			return x is OperationCanceledException ? MsgBoxButtons.Cancel : ShowErrMsgBox(x?.Message ?? "", buttons);
		}

		public static MsgBoxButtons ShowErrMsgBox(string message) => ShowErrMsgBox(message, MsgBoxButtons.OK);

		public static MsgBoxButtons ShowErrMsgBox(string message, MsgBoxButtons buttons)
			=> MsgBox.Show(message, Name, buttons, MessageBoxIcon.Error);

		/// <summary>Throws the last recorded error again, or a general one.</summary>
		public static void ThrowException() => throw (LastError ?? new InvalidOperationException());

		public static void ThrowException(string message) => throw new InvalidOperationException(message);

		public static void ThrowException(Exception x, string message) => throw (message.IsNullOrEmpty() ? x : new InvalidOperationException(message, x));

		/// <summary>Stops the running job as cancelled by the user.</summary>
		public static void ThrowCancel() => throw new OperationCanceledException();
	}
}
