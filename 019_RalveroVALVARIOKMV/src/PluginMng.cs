using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using GalleVio;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.Valvario.TORDAVEX;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.CutResults;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMVL.AppDashboards;
using Ralvero.VALVARIO.ViewerPluginBase;
using MenuItem = Ralvero.VALVARIO.KMLib.MenuItem;
using PluginBase = Ralvero.VALVARIO.ViewerPluginBase.ViewerPluginBase;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// Loads the viewer's plug-ins and hands the viewer's calls on to them. A plug-in is a
	/// <see cref="PluginBase"/> subclass in an assembly beside the program; a call such as
	/// ShowCutResultOverlayForm goes to the first plug-in that declares a public method of that
	/// name and fitting parameters.
	/// </summary>
	public class PluginMng
	{
		/// <summary>Assemblies beside the program that are the viewer itself or its libraries, not plug-ins.</summary>
		private static readonly string[] NotPluginPrefixes =
		{
			"Ralvero.VALVARIO.KMV", "Ralvero.VALVARIO.KMLib", "Ralvero.VALVARIO.KMVL", "Ralvero.VALVARIO.ViewerPluginBase",
			"Ralvero.Common", "Ralvero.Valvario.TORDAVEX", "GalleVio", "Steema", "EPPlus", "DotNetZip", "QRCoder",
			"System.", "Microsoft.", "xunit", "DotNetBarcode",
		};

		public List<PluginBase> Plugins { get; } = new List<PluginBase>();

		/// <summary>Plug-in assemblies that could not be loaded, with the reason.</summary>
		public List<string> LoadErrors { get; } = new List<string>();

		/// <summary>
		/// Sets the plug-ins' entry to the viewer, then creates and starts each plug-in found in the
		/// assemblies of the folder.
		/// </summary>
		public void Load(string dir)
		{
			ViewerPluginBase.Program.Viewer = new ViewerFacade();
			foreach (var file in Directory.GetFiles(dir, "*.dll").OrderBy(x => x, StringComparer.OrdinalIgnoreCase))
			{
				var name = Path.GetFileNameWithoutExtension(file);
				if (NotPluginPrefixes.Any(x => name.StartsWith(x, StringComparison.OrdinalIgnoreCase))) continue;
				try
				{
					var asm = Assembly.LoadFrom(file);
					foreach (var type in GetLoadableTypes(asm).Where(IsPluginType))
					{
						var plugin = (PluginBase)Activator.CreateInstance(type);
						if (plugin.Init())
						{
							Plugins.Add(plugin);
							Program.AddLog(nameof(PluginMng), "Loaded " + plugin.Name);
						}
					}
				}
				catch (Exception x)
				{
					LoadErrors.Add(name + ": " + x.Message);
					Program.AddLog(nameof(PluginMng), "Not loaded " + name + ": " + x.Message);
				}
			}
		}

		/// <summary>
		/// True for a plug-in class. A type whose fields need an assembly this runtime lacks (a WPF
		/// host control under Mono) throws here; it is no plug-in, and the assembly's other types still load.
		/// </summary>
		private static bool IsPluginType(Type x)
		{
			try
			{
				return typeof(PluginBase).IsAssignableFrom(x) && x.IsAbstract.Not() && x.IsPublic;
			}
			catch (TypeLoadException)
			{
				return false;
			}
		}

		private static IEnumerable<Type> GetLoadableTypes(Assembly asm)
		{
			try
			{
				return asm.GetTypes();
			}
			catch (ReflectionTypeLoadException x)
			{
				return x.Types.Where(t => t != null);
			}
		}

		/// <summary>Ends every plug-in.</summary>
		public void Term()
		{
			foreach (var plugin in Plugins)
			{
				Skin.ExceptionIgnore(() => plugin.Term());
			}
		}

		/// <summary>The plug-ins' apps for the menu.</summary>
		public List<MenuItem> GetMenuItems()
			=> Plugins.SelectMany(x => Skin.ExceptionResult(() => x.GetMenuItems(), null) ?? new List<MenuItem>()).ToList();

		/// <summary>The plug-ins' experimental apps.</summary>
		public List<MenuItem> GetExperimentalMenuItems()
			=> Plugins.SelectMany(x => Skin.ExceptionResult(() => x.GetExperimentalMenuItems(), null) ?? new List<MenuItem>()).ToList();

		/// <summary>Reads a shared-settings file with the plug-in it belongs to (null when none takes it).</summary>
		public (PluginBase, DataShareConfigBase) ReadShareConfig(string configGuid, string filePath)
		{
			foreach (var plugin in Plugins)
			{
				var config = plugin.ReadShareConfig(configGuid, filePath);
				if (config != null) return (plugin, config);
			}
			return (null, null);
		}

		#region Functions that plug-ins provide

		/// <summary>True when a plug-in has a public method of the name (whatever its parameters).</summary>
		private bool ProvidesName(string function)
			=> Plugins.Any(p => p.GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.Static).Any(m => m.Name == function));

		public bool WeldingAmountCalcSupport => ProvidesName(nameof(ShowWeldingAmountCalc));

		public bool CutResultOverlaySupport => ProvidesName(nameof(ShowCutResultOverlayForm));

		public bool LoggerConfigManageSupport => ProvidesName(nameof(ShowLoggerConfigManage));

		/// <summary>What the plug-ins do to download a machine's 3D model (each takes the machine id).</summary>
		public List<Action<string>> GetDownloadMc3DActions()
			=> Plugins.SelectMany(p => p.GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance)
					.Where(m => m.Name == "DownloadMc3D" && m.GetParameters().Length == 1 && m.GetParameters()[0].ParameterType == typeof(string))
					.Select(m => (Action<string>)(mcId => m.Invoke(p, new object[] { mcId }))))
				.ToList();

		/// <summary>True when a plug-in provides the function.</summary>
		public bool Provides(string function, params object[] args) => FindProvider(function, args).Item1 != null;

		private (PluginBase, MethodInfo) FindProvider(string function, object[] args)
		{
			foreach (var plugin in Plugins)
			{
				foreach (var m in plugin.GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance | BindingFlags.Static)
					         .Where(x => x.Name == function))
				{
					var ps = m.GetParameters();
					if (ps.Length != args.Length) continue;
					if (ps.Zip(args, (p, a) => a == null ? p.ParameterType.IsValueType.Not() : p.ParameterType.IsInstanceOfType(a)).All(x => x))
					{
						return (plugin, m);
					}
				}
			}
			return (null, null);
		}

		/// <summary>
		/// Calls the function in the plug-in that provides it; when none does, tells the user that
		/// it is not installed and returns the default.
		/// </summary>
		private T Call<T>(string function, bool tellMissing, params object[] args)
		{
			var (plugin, method) = FindProvider(function, args);
			if (plugin == null)
			{
				if (tellMissing)
				{
					MsgBox.Show(Program.ResStr.Get(nameof(PluginMng), 1).FormatStr(function), Program.Name, MsgBoxButtons.OK, MessageBoxIcon.Information);
				}
				return default;
			}
			try
			{
				var ret = method.Invoke(method.IsStatic ? null : plugin, args);
				return ret is T t ? t : default;
			}
			catch (TargetInvocationException x) when (x.InnerException != null)
			{
				throw x.InnerException;
			}
		}

		public void ShowCutResultOverlayForm(object config, bool doSearch) => Call<object>(nameof(ShowCutResultOverlayForm), true, config, doSearch);

		public void ShowAbnormalDetectionAiResultForm(object learningResultKey) => Call<object>(nameof(ShowAbnormalDetectionAiResultForm), true, learningResultKey);

		public void ShowLoggerConfigManage(string mcId) => Call<object>(nameof(ShowLoggerConfigManage), true, mcId);

		public void ShowWeldingAmountCalc(object weldingCondition) => Call<object>(nameof(ShowWeldingAmountCalc), true, weldingCondition);

		public void ShowProgramEvaluation(MachineInfo mc, object processInfo, DateTime startDate)
			=> Call<object>(nameof(ShowProgramEvaluation), true, mc, processInfo, startDate);

		public void WriteEnOceanSensorDataExcels(object infos) => Call<object>(nameof(WriteEnOceanSensorDataExcels), true, infos);

		public void ShowAdminConfig(string adminConfigType) => Program.PluginMng.Call<object>(nameof(ShowAdminConfig), true, adminConfigType);

		public void AddDashboardApp(DashboardAppType type) => Call<object>(nameof(AddDashboardApp), true, type);

		/// <summary>The AI chat panel of the plug-in that has one (null: none).</summary>
		public Control NewAiChatControl() => Call<Control>(nameof(NewAiChatControl), false);

		/// <summary>Opens the bulletin board (a post's page, or the board when url is empty).</summary>
		public void ShowBbs(string url)
		{
			if (Provides(nameof(ShowBbs), url) || url.IsNullOrEmpty())
			{
				Call<object>(nameof(ShowBbs), true, url);
				return;
			}
			OpenUrl(url);
		}

		/// <summary>Opens the first page a web search for one of the keyword lists finds.</summary>
		public void ShowWebWithFindFirstUrlByGoogleSearch(List<List<string>> keywordsList, string title)
		{
			if (Provides(nameof(ShowWebWithFindFirstUrlByGoogleSearch), keywordsList, title))
			{
				Call<object>(nameof(ShowWebWithFindFirstUrlByGoogleSearch), false, keywordsList, title);
				return;
			}
			var keywords = keywordsList?.FirstOrDefault();
			if (keywords.IsNullOrEmpty()) return;
			OpenUrl("https://www.google.com/search?q=" + Uri.EscapeDataString(string.Join(" ", keywords)));
		}

		private static void OpenUrl(string url) => Skin.ExceptionLog(() => Process.Start(new ProcessStartInfo(url) { UseShellExecute = true }));

		#endregion

		#region Terms of use

		/// <summary>
		/// Asks the user to agree to the terms of use; OK when they agree. A plug-in may show its own
		/// terms window; otherwise the viewer asks with a message box.
		/// </summary>
		public DialogResult ShowTermsForm(string message)
		{
			if (Provides(nameof(ShowTermsForm), message))
			{
				return Call<DialogResult>(nameof(ShowTermsForm), false, message);
			}
			return MsgBox.Show(message, Program.Name, MsgBoxButtons.OKCancel, MessageBoxIcon.Question).IsOk() ? DialogResult.OK : DialogResult.Cancel;
		}

		/// <summary>Shows the terms the user has not agreed to yet.</summary>
		public void ShowNonAcceptTerms()
		{
			if (Provides(nameof(ShowNonAcceptTerms)))
			{
				Call<object>(nameof(ShowNonAcceptTerms), false);
				return;
			}
			if (ShowTermsForm(Program.ResStr.Get(nameof(PluginMng), 2)).IsOk())
			{
				Program.EditedConfig.TermsAgreementDate = DateTimeOffset.Now;
				ConfigFuncs.TermsFormSeq.SendTermsAgreement();
			}
		}

		/// <summary>Shows the update information (the changes of this version).</summary>
		public void ShowUpdateInfoTerms(bool showAll)
		{
			if (Provides(nameof(ShowUpdateInfoTerms), showAll))
			{
				Call<object>(nameof(ShowUpdateInfoTerms), false, showAll);
				return;
			}
			MsgBox.Show(Program.Name + " Ver." + Application.ProductVersion, Program.Name, MsgBoxButtons.OK, MessageBoxIcon.Information);
		}

		#endregion

		/// <summary>The viewer as the plug-ins see it.</summary>
		private class ViewerFacade : IViewer
		{
			public string Name => Program.Name;
			public ResString ResStr => Program.ResStr;
			public WebService Service => Program.Service;
			public DbManager DbManager => Program.DbManager;
			public ServerInfo ServerInfo => Program.Service.ServerInfo;
			public string DocPath => Program.DocPath;
			public ViewerConfigBase Config => Program.EditedConfig;
			public List<MachineInfo> MachineInfos => Program.DbManager.GetMcList();
			public List<MachineInfo> GetMachineInfos(bool reload) => Program.DbManager.GetMcList(reload);
			public MachineInfo GetMachineInfo(string mcId) => Program.DbManager.GetMcList().FirstOrDefault(x => x.McId == mcId);
			public void AddChildForm(Form form) => Program.AddChildForm(form);

			public void ShowCutResultForm(MachineInfo mc, DateTime cutBeginDate, int toolNo)
				=> new KMLib.Work.CutResult().Show(cutBeginDate, toolNo, mc.McId);

			public void ShowAdminConfig(string adminConfigType) => Program.PluginMng.Call<object>(nameof(ShowAdminConfig), true, adminConfigType);

		public void AddDashboardApp(DashboardAppType type) => Program.PluginMng.AddDashboardApp(type);

			public List<CutResultGraphDisplayItem> ConfigGraphItem()
				=> Program.EditedConfig.CutResultGraphLoadConfig.ConfigItems.Select(x =>
				{
					var item = new CutResultGraphDisplayItem { TrendInfo = new CutResultTrendInfo(x.TrendType) };
					item.CopyFromConfigItem(x);
					return item;
				}).ToList();
		}
	}
}
