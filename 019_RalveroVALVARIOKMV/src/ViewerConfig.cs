/*
 * Holds the viewer's settings and maps them to ini sections. CreateFlow lists the keys of the
 * Viewer section, then each child settings object under its own section name. ReadInner and
 * WriteInner each build a fresh flow bound to this instance. Validate corrects only App and
 * Search. Show edits a copy of App in a dialog and writes the file only when the dialog returns
 * OK.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.CutResults.CutPaths;
using Ralvero.VALVARIO.KMV.BackendWebLoadings;
using Ralvero.VALVARIO.KMV.Configs;
using Ralvero.VALVARIO.KMV.LoadEqualizeFuncs;

namespace Ralvero.VALVARIO.KMV
{
	/// <summary>
	/// The viewer's settings, kept in an ini file beside the program ("Ralvero.VALVARIO.KMV.ini").
	/// </summary>
	public class ViewerConfig : ViewerConfigBase
	{
		public static string FileName => "Ralvero.VALVARIO.KMV.ini";

		/// <summary>
		/// The file sits in the program's folder, not in the documents folder that Program uses for
		/// data.
		/// </summary>
		protected override string DefaultFilePath => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName);

		/// <summary>The user's own settings: sign-in, personal information, language, history.</summary>
		public AppConfig App { get; } = new AppConfig();

		/// <summary>Identifies this viewer installation to the server.</summary>
		public string ViewerId { get; set; } = "";

		/// <summary>Shows the debug window at the start.</summary>
		public bool IsDebug { get; set; }

		public bool FatestUpdateCheckEnabled { get; set; }
		public bool CanShowFirstMessage { get; set; } = true;
		public string ServerStatusUrl { get; set; } = "";
		public DateTimeOffset TermsAgreementDate { get; set; } = DateTimeOffset.MinValue;
		/// <summary>
		/// The default is the moment this object is created, not a fixed date; the flow uses the
		/// same kind of default.
		/// </summary>
		public DateTimeOffset LastBbsPostDate { get; set; } = DateTimeOffset.Now;
		public List<string> PinnedMenuIds { get; set; } = new List<string>();

		/// <summary>Hash of the administrator password ("" until one is set).</summary>
		public string AdminPasswordHash { get; set; } = "";

		public FavoriteAppConfig FavoriteApp { get; } = new FavoriteAppConfig();
		public AppValuesConfig AppValues { get; } = new AppValuesConfig();
		public SearchConfig Search { get; } = new SearchConfig();
		public SearchesConfig Searchs { get; } = new SearchesConfig();
		public RunningTimeRateReportSearchConfig RunningTimeRateReportSearch { get; } = new RunningTimeRateReportSearchConfig();
		public ColumnVisibilityConfig ColumnVisibilityConfig { get; } = new ColumnVisibilityConfig();
		public OperationRateConfig OperationRate { get; } = new OperationRateConfig();
		public LoadEqualizeConfig LoadEqualize { get; } = new LoadEqualizeConfig();
		public CutPathGraphConfig CutPathGraph { get; } = new CutPathGraphConfig();
		public CutResultGraphFftConfig CutResultGraphFftConfig { get; } = new CutResultGraphFftConfig();
		public CutResultGraphLoadConfig CutResultGraphLoadConfig { get; } = new CutResultGraphLoadConfig();
		public BackendWebLoadingConfig BackendWebLoading { get; } = new BackendWebLoadingConfig();
		public HistoryExportConfig HistoryExport { get; } = new HistoryExportConfig();
		public TimeChartBandConfig TimeChartBand { get; } = new TimeChartBandConfig();

		private IniFlow<ViewerConfig> CreateFlow()
		{
			var f = new IniFlow<ViewerConfig>(this);
			f.AddSection("Viewer");
			// Each key is given the same default value its property starts with, so the two must
			// be changed together.
			f.Add(x => x.ViewerId, "");
			f.Add(x => x.DeveloperDebug, false);
			f.Add(x => x.IsDebug, false);
			f.Add(x => x.FatestUpdateCheckEnabled, false);
			f.Add(x => x.CanShowFirstMessage, true);
			f.Add(x => x.ServerStatusUrl, "");
			f.Add(x => x.TermsAgreementDate, DateTimeOffset.MinValue);
			f.Add(x => x.LastBbsPostDate, DateTimeOffset.Now);
			f.Add(x => x.PinnedMenuIds, new List<string>());
			f.Add(x => x.AdminPasswordHash, "");
			// The section names in the file come from these strings, not from the property names
			// (ColumnVisibilityConfig is stored as "ColumnVisibility"). Renaming one leaves values
			// saved under the old name unread.
			f.AddChildConfig(App, "App");
			f.AddChildConfig(FavoriteApp, "FavoriteApp");
			f.AddChildConfig(AppValues, "AppValues");
			f.AddChildConfig(Search, "Search");
			f.AddChildConfig(Searchs, "Searchs");
			f.AddChildConfig(RunningTimeRateReportSearch, "RunningTimeRateReportSearch");
			f.AddChildConfig(ColumnVisibilityConfig, "ColumnVisibility");
			f.AddChildConfig(OperationRate, "OperationRate");
			f.AddChildConfig(LoadEqualize, "LoadEqualize");
			f.AddChildConfig(LoadResultConfig, "LoadResult");
			f.AddChildConfig(CutPathGraph, "CutPathGraph");
			f.AddChildConfig(CutResultGraphFftConfig, "CutResultGraphFft");
			f.AddChildConfig(CutResultGraphLoadConfig, "CutResultGraphLoad");
			f.AddChildConfig(BackendWebLoading, "BackendWebLoading");
			f.AddChildConfig(HistoryExport, "HistoryExport");
			f.AddChildConfig(TimeChartBand, "TimeChartBand");
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public override string UserMailAddress => App.UserMailAddress;

		/// <summary>
		/// The other child settings are kept as they were read.
		/// </summary>
		public override void Validate()
		{
			App.Validate();
			Search.Validate();
		}

		/// <summary>Opens the settings of the viewer (the user information dialog).</summary>
		public void Show()
		{
			var dlg = new Forms.AppConfigForm();
			var cfg = new AppConfig();
			// The dialog edits a copy, so Cancel leaves App untouched.
			cfg.CopyFrom(App);
			dlg.Config = cfg;
			if (dlg.ShowDialog(Program.MainForm) == System.Windows.Forms.DialogResult.OK)
			{
				App.CopyFrom(cfg);
				// On OK the whole file is written at once, not only when the viewer ends.
				Write();
			}
			dlg.Dispose();
		}
	}
}
