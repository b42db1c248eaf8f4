using System;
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
		/// <summary>Lets the user pick some of the items; the items picked (none on cancel).</summary>
		public static List<T> SelectItems<T>(IWin32Window owner, string title, List<T> items)
		{
			var form = new KmListSelectForm<T> { MultiSelect = true, Values = items, Message = title };
			using (form)
			{
				return form.ShowDialog(owner) == DialogResult.OK ? form.GetSelectedValues() : new List<T>();
			}
		}

		public static double MmToInch(double mm) => mm / 25.4;

		/// <summary>Fills a new work book and opens it (a temporary file).</summary>
		public static void WriteTempExcel(Action<ExcelWorkbook> write)
		{
			var path = Path.Combine(App.TempDir, "Temp_" + DateTime.Now.ToString("yyyyMMddHHmmssfff") + ".xlsx");
			using (var package = new ExcelPackage())
			{
				for (var i = 0; i < 3; i++) package.Workbook.Worksheets.Add("Sheet" + (i + 1));
				write(package.Workbook);
				package.SaveAs(new FileInfo(path));
			}
			System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(path) { UseShellExecute = true });
		}
	}

	/// <summary>The viewer's "save as" dialog.</summary>
	public static class KmSaveFileDialog
	{
		/// <summary>Asks where to save a file of the extension; "" on cancel.</summary>
		public static string ShowAndOpen(IWin32Window owner, string extension, string defaultPath = "")
		{
			using (var dlg = new SaveFileDialog
			{
				Filter = extension.ToUpperInvariant() + "|*." + extension,
				DefaultExt = extension,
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

	/// <summary>The work a machine did in a day (from a process end).</summary>
	public class OneDayProcessInfo
	{
		public string Material { get; set; } = "";
		public string PrgName { get; set; } = "";
		public string PartsName { get; set; } = "";
		public string PartsNum { get; set; } = "";
		public string ProcessName { get; set; } = "";
	}

	/// <summary>A machine as the machine information app lists it.</summary>
	public static class MachineInfoView
	{
		public class VisibleData
		{
			public MachineInfoKey InfoKey { get; set; }
			public List<ServerFileInfo> BackupDatas { get; set; } = new List<ServerFileInfo>();
			public double TargetOperationRate { get; set; }
			public int ThisMonthProcessEndCount { get; set; }
			public int LastMonthProcessEndCount { get; set; }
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
		public static List<T> SelectItems<T>(this List<T> items, IWin32Window owner, List<T> selected, bool single, int max, bool sort,
			Func<IMachineInfoLite, bool> selectable, bool allowEmpty = true) where T : MachineInfoKey
		{
			var form = new KmListSelectForm<T> { MultiSelect = single == false, Values = items, ValueNameSelector = x => x.McId };
			form.SetSelectedValues(selected ?? new List<T>());
			using (form)
			{
				return form.ShowDialog(owner) == DialogResult.OK ? form.GetSelectedValues().Take(max).ToList() : selected ?? new List<T>();
			}
		}

	}
}
