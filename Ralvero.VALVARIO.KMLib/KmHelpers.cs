using System;
using Ralvero.Common.Data.EPPlus;
using Ralvero.Common.Data;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Mail;
using System.Reflection;
using System.Windows.Forms;
using GalleVio;
using OfficeOpenXml;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMLib
{
	/// <summary>Small helpers the viewer's windows share.</summary>
	public static class AnyClass
	{
		/// <summary>
		/// Lets the user enter the values (keywords, numbers), starting from the items given: one a row, a blank row
		/// adds one. The values entered; on cancel the items as they were.
		/// </summary>
		public static List<T> SelectItems<T>(this IWin32Window owner, string title, List<T> items)
			=> InputDataGridViewForm<T>.Show(owner, title, items, null) ?? items.ToList();

		public static double MmToInch(double mm) => mm / 25.4;

		/// <summary>Fills a new work book (or a copy of the template) as a temporary file and opens it.</summary>
		public static void WriteTempExcel(Action<ExcelWorkbook> write, string templatePath = "", ICancellationPending cancel = null, bool open = true)
		{
			var path = Path.Combine(App.TempDir, "Temp_" + DateTime.Now.ToString("yyyyMMddHHmmssfff") + ".xlsx");
			if (ExcelEPPlus.Write(path, templatePath, true, cancel, write).Not()) return;
			if (open) System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(path) { UseShellExecute = true });
		}
	}

	public static class ImageFormatMixIn
	{
		/// <summary>The image format of a file's extension (PNG when unknown).</summary>
		public static System.Drawing.Imaging.ImageFormat FromPath(string path)
		{
			switch (Path.GetExtension(path).ToLowerInvariant())
			{
				case ".jpg":
				case ".jpeg": return System.Drawing.Imaging.ImageFormat.Jpeg;
				case ".bmp": return System.Drawing.Imaging.ImageFormat.Bmp;
				case ".gif": return System.Drawing.Imaging.ImageFormat.Gif;
				default: return System.Drawing.Imaging.ImageFormat.Png;
			}
		}
	}

	/// <summary>The viewer's "save as" dialog.</summary>
	public static class KmSaveFileDialog
	{
		/// <summary>Asks where to save a file of the extension; "" on cancel.</summary>
		public static string ShowAndOpen(IWin32Window owner, string extension, string defaultPath = "")
			=> ShowAndOpen(owner, new[] { extension }, defaultPath);

		/// <summary>Asks where to save a file of one of the extensions (the first is the default); "" on cancel.</summary>
		public static string ShowAndOpen(IWin32Window owner, IEnumerable<string> extensions, string defaultPath = "")
		{
			var exts = extensions.ToList();
			using (var dlg = new SaveFileDialog
			{
				Filter = string.Join("|", exts.Select(x => x.ToUpperInvariant() + "|*." + x)),
				DefaultExt = exts.FirstOrDefault() ?? "",
				FileName = Path.GetFileName(defaultPath ?? ""),
				InitialDirectory = string.IsNullOrEmpty(defaultPath) ? App.DocPath : Path.GetDirectoryName(defaultPath),
			})
			{
				return dlg.ShowDialog(owner) == DialogResult.OK ? dlg.FileName : "";
			}
		}
	}

	/// <summary>Checks of mail addresses.</summary>
	public static class MailAddressHelper
	{
		/// <summary>The domain of the maker's own addresses.</summary>
		public static string MasterDomain { get; set; } = "example.com";

		public static bool IsValid(string address)
		{
			if (string.IsNullOrWhiteSpace(address)) return false;
			try
			{
				return new MailAddress(address).Address == address.Trim();
			}
			catch (FormatException)
			{
				return false;
			}
		}

		/// <summary>The address trimmed; throws when it is not an address (or, for the master, not of the master domain).</summary>
		public static string Validate(string address, bool isMaster)
		{
			var a = (address ?? "").Trim();
			if (IsValid(a) == false) throw new FormatException(a);
			if (isMaster && a.EndsWith("@" + MasterDomain, StringComparison.OrdinalIgnoreCase) == false) throw new FormatException(a);
			return a;
		}
	}

	/// <summary>Names the quality data of one run (machine and start).</summary>
	public class QualityDataKey : IEquatable<QualityDataKey>
	{
		public QualityDataKey(string mcId, DateTime startDate)
		{
			McId = mcId;
			StartDate = startDate;
		}

		public string McId { get; }
		public DateTime StartDate { get; }

		/// <summary>The server folder of the run's results.</summary>
		public string ToResultRootPath() => McId + "/CutResult/" + StartDate.ToString("yyyyMMddHHmmss");

		public bool Equals(QualityDataKey other) => other != null && McId == other.McId && StartDate == other.StartDate;
		public override bool Equals(object obj) => Equals(obj as QualityDataKey);
		public override int GetHashCode() => (McId, StartDate).GetHashCode();
	}

	/// <summary>The work a machine did in a day (from a process end): the process with its material and parts name.</summary>
	public class OneDayProcessInfo : PipeProcessInfo
	{
		public OneDayProcessInfo()
		{
		}

		public OneDayProcessInfo(PipeProcessInfo src) : base(src)
		{
			if (src is OneDayProcessInfo o)
			{
				Material = o.Material;
				PartsName = o.PartsName;
			}
		}

		public string Material { get; set; } = "";
		public string PartsName { get; set; } = "";
	}

	/// <summary>A machine as the machine information app lists it.</summary>
	public static class MachineInfoView
	{
		public class VisibleData
		{
			public MachineInfoKey InfoKey { get; set; }
			public List<ServerFileInfo> BackupDatas { get; set; } = new List<ServerFileInfo>();
			public double TargetOperationRate { get; set; }
			public int? ThisMonthProcessEndCount { get; set; }
			public int? LastMonthProcessEndCount { get; set; }
		}
	}

	/// <summary>The light form of a machine record (for machine choices).</summary>
	public interface IMachineInfoLite
	{
		string McId { get; }
	}

	public static class MachineInfoMixIn
	{
		/// <summary>Copies the public properties of a machine record into another.</summary>
		public static void CopyFrom(this MachineInfoKey dest, MachineInfoKey src)
		{
			if (dest == null || src == null) return;
			foreach (var p in typeof(MachineInfoKey).GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(x => x.CanRead && x.CanWrite))
			{
				p.SetValue(dest, p.GetValue(src));
			}
		}

		/// <summary>Lets the user pick machines of the list; the picked ones (the previous ones on cancel).</summary>
		public static List<T> SelectItems<T>(this List<T> items, IWin32Window owner, List<T> selected, bool single, int max = int.MaxValue, bool sort = true,
			Func<IMachineInfoLite, bool> selectable = null, bool allowEmpty = true) where T : MachineInfoKey
		{
			var form = new KmListSelectForm<T> { MultiSelect = single == false, Values = items, ValueNameSelector = x => x.Name, SortOrder = sort ? SortOrder.Ascending : SortOrder.None,
				Selectable = x => selectable == null || selectable(x as IMachineInfoLite ?? x.ToMachineInfo()), AllowEmpty = allowEmpty };
			form.SetSelectedValues(selected ?? new List<T>());
			using (form)
			{
				return form.ShowDialog(owner) == DialogResult.OK ? form.GetSelectedValues().Take(max).ToList() : selected ?? new List<T>();
			}
		}

		/// <summary>Lets the user pick one machine of the list (null on cancel).</summary>
		public static T SelectItem<T>(List<T> items, IWin32Window owner, T selected, bool sort) where T : MachineInfoKey
		{
			var form = new KmListSelectForm<T> { MultiSelect = false, Values = items, ValueNameSelector = x => x.Name, SortOrder = sort ? SortOrder.Ascending : SortOrder.None };
			if (selected != null) form.SetSelectedValues(new[] { selected });
			using (form)
			{
				return form.ShowDialog(owner) == DialogResult.OK ? form.SelectedValue : null;
			}
		}

		/// <summary>The machine record of the key.</summary>
		public static MachineInfo ToMachineInfo(this MachineInfoKey key) => new MachineInfo(key);

	}
}
