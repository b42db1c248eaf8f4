using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using OfficeOpenXml;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.ShareConfigs;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV.LoadResultForms;

namespace Ralvero.VALVARIO.KMV.Controls
{
	/// <summary>Tells which path (NC channel) the changed view shows.</summary>
	public class PathIndexEventHandler : EventArgs
	{
		public PathIndexEventHandler(int pathIndex) => PathIndex = pathIndex;

		public int PathIndex { get; }
	}

	/// <summary>
	/// A graph of the load-result window: it draws the window's <see cref="LoadResult"/> and writes it to Excel.
	/// </summary>
	public class LoadViewBase : UserControl
	{
		private static readonly LoadResult EmptyResult = new LoadResult();

		/// <summary>The view changed the settings (the window redraws).</summary>
		public event EventHandler<PathIndexEventHandler> ConfigChanged = delegate { };

		protected LoadResultFormSeq Seq { get; private set; }

		protected LoadResult Result => Seq?.LoadResult ?? EmptyResult;

		protected LoadResultConfig Config => Result.Config;

		/// <summary>The path (NC channel) shown (<see cref="LoadResult.AggregateAllPathNo"/>: all).</summary>
		public int SelectedPathIndex { get; set; }

		public virtual void SetSeq(LoadResultFormSeq seq) => Seq = seq;

		/// <summary>Reads the result's data and draws it.</summary>
		public virtual void Draw()
		{
		}

		/// <summary>Draws again (the auto update).</summary>
		public virtual void Redraw() => Draw();

		public virtual void OnClosed()
		{
		}

		/// <summary>The menu of the window's file-output button (null: the button writes the Excel file).</summary>
		public virtual ContextMenuStrip FileOutputMenu => null;

		/// <summary>Writes the shown data as a sheet of a new Excel file; true when written.</summary>
		public virtual bool ResultOutput(string fileFullPath)
		{
			var ret = false;
			ExcelEPPlus.Write(fileFullPath, wb =>
			{
				ret = CreateResultSheet(sheet =>
				{
					var copy = wb.Worksheets.Add(sheet.Name, sheet);
				});
			});
			return ret && File.Exists(fileFullPath);
		}

		/// <summary>Makes the result sheet and hands it on; true when made.</summary>
		public virtual bool CreateResultSheet(Action<ExcelWorksheet> onCreatedAct) => false;

		/// <summary>Writes a shortcut file that opens this graph with the window's settings.</summary>
		public virtual void ShortcutOutputAct()
		{
			var config = new LoadResultShareConfig();
			config.Config.CopyFrom(Config);
			config.McIds = Config.GetTargetMcs().Select(x => x.McId).ToList();
			ShareFileMngLib.OutputShareConfig(config);
		}

		protected void OnConfigChanged(int pathIndex) => ConfigChanged(this, new PathIndexEventHandler(pathIndex));

		/// <summary>Asks for an Excel file and writes the result into it.</summary>
		protected void ResultFileOut()
		{
			var path = KmSaveFileDialog.ShowAndOpen(this, new List<string> { "xlsx" },
				Path.Combine(Program.DocPath, Config.GraphType.Name("") + "_" + DateTime.Now.ToString("yyyyMMddHHmmss")));
			if (path.IsNullOrEmpty()) return;

			var ret = false;
			Skin.Progress(Program.ResStr.Get(nameof(LoadViewBase), 1), () => ret = ResultOutput(path));
			Toast.Show(ret ? Program.ResStr.Get(nameof(LoadViewBase), 2) : Program.ResStr.Get(nameof(LoadViewBase), 3));
		}
	}

	/// <summary>Image output of the load-result graphs.</summary>
	public static class LoadResultOutput
	{
		/// <summary>Asks for an image file and saves the area (the graph with its labels) into it.</summary>
		public static void OutputGraphImageFile(Control owner, Control area, Steema.TeeChart.TChart graph)
		{
			var path = KmSaveFileDialog.ShowAndOpen(owner, new List<string> { "png", "jpeg", "bmp" },
				Path.Combine(Program.DocPath, "Graph_" + DateTime.Now.ToString("yyyyMMddHHmmss")));
			if (path.IsNullOrEmpty()) return;

			using (var bmp = new System.Drawing.Bitmap(Math.Max(1, area.Width), Math.Max(1, area.Height)))
			{
				area.DrawToBitmap(bmp, new System.Drawing.Rectangle(0, 0, bmp.Width, bmp.Height));
				bmp.Save(path, ImageFormatMixIn.FromPath(path));
			}
			Toast.Show(Program.ResStr.Get(nameof(LoadResultOutput), 1));
		}
	}
}
