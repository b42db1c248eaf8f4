using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.Serialization;
using OfficeOpenXml;

namespace Ralvero.VALVARIO.KMLib.ToolRelated
{
	/// <summary>One tool of a machine's tool list.</summary>
	[DataContract]
	public class ToolItem
	{
		[DataMember] public int No { get; set; }
		[DataMember] public string Name { get; set; } = "";
		[DataMember] public string Type { get; set; } = "";
		[DataMember] public double Diameter { get; set; }
		[DataMember] public double CutterCount { get; set; }
		[DataMember] public string Maker { get; set; } = "";
		[DataMember] public string ModelNo { get; set; } = "";
	}

	/// <summary>The tools of one path (NC channel) of a machine.</summary>
	[DataContract]
	public class PathTools
	{
		[DataMember] public List<ToolItem> Items { get; set; } = new List<ToolItem>();

		/// <summary>The tool types the server knows (for the export's choice list).</summary>
		public List<string> ToolTypes { get; set; } = new List<string>();

		/// <summary>An Excel export of the path's tools.</summary>
		public ToolsExcel Excel(Tools infos) => new ToolsExcel(this, infos);
	}

	/// <summary>Writes a path's tool list to an Excel book (one row per tool, a sheet of tool types).</summary>
	public class ToolsExcel
	{
		private readonly PathTools path;

		public ToolsExcel(PathTools path, Tools infos)
		{
			this.path = path;
		}

		public bool Export(string filePath, MachineInfo mc)
		{
			using (var package = new ExcelPackage())
			{
				var sheet = package.Workbook.Worksheets.Add("Tools");
				sheet.Cells[1, 1].Value = mc?.Name ?? "";
				var headers = new[] { "No", "Name", "Type", "Diameter", "Cutters", "Maker", "Model" };
				for (var c = 0; c < headers.Length; c++) sheet.Cells[2, c + 1].Value = headers[c];
				var row = 3;
				foreach (var t in path.Items.OrderBy(x => x.No))
				{
					sheet.Cells[row, 1].Value = t.No;
					sheet.Cells[row, 2].Value = t.Name;
					sheet.Cells[row, 3].Value = t.Type;
					sheet.Cells[row, 4].Value = t.Diameter;
					sheet.Cells[row, 5].Value = t.CutterCount;
					sheet.Cells[row, 6].Value = t.Maker;
					sheet.Cells[row, 7].Value = t.ModelNo;
					row++;
				}
				var types = package.Workbook.Worksheets.Add("ToolTypes");
				for (var i = 0; i < path.ToolTypes.Count; i++) types.Cells[i + 1, 1].Value = path.ToolTypes[i];
				package.SaveAs(new FileInfo(filePath));
			}
			return true;
		}
	}

	/// <summary>A machine's tool list, per path, kept as an XML file.</summary>
	[DataContract]
	public class Tools
	{
		[DataMember] public List<PathTools> Paths { get; set; } = new List<PathTools>();

		/// <summary>Tool numbers are written "H.." (else "T..").</summary>
		[DataMember] public bool ToolIsH { get; set; }

		public void AddDefaultPath()
		{
			if (Paths.Count == 0) Paths.Add(new PathTools());
		}

		public PathTools GetPathTools(int pathIndex)
		{
			while (Paths.Count <= pathIndex) Paths.Add(new PathTools());
			return Paths[pathIndex];
		}

		/// <summary>Reads the list; false when the file is missing or unreadable.</summary>
		public bool Read(string filePath)
		{
			if (File.Exists(filePath) == false) return false;
			try
			{
				using (var s = File.OpenRead(filePath))
				{
					var read = (Tools)new DataContractSerializer(typeof(Tools)).ReadObject(s);
					Paths = read.Paths ?? new List<PathTools>();
					ToolIsH = read.ToolIsH;
				}
				return true;
			}
			catch (SerializationException)
			{
				return false;
			}
		}

		public void Write(string filePath)
		{
			using (var s = File.Create(filePath))
			{
				new DataContractSerializer(typeof(Tools)).WriteObject(s, this);
			}
		}
	}
}
