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
	public class Tool
	{
		/// <summary>The tool number that stands for "no tool chosen".</summary>
		public const int InvalidNo = -1;

		[DataMember] public int No { get; set; }
		[DataMember] public string Name { get; set; } = "";
		[DataMember] public string Type { get; set; } = "";
		[DataMember] public double Diameter { get; set; }
		[DataMember] public double CutterCount { get; set; }
		[DataMember] public string Maker { get; set; } = "";
		[DataMember] public string ModelNo { get; set; } = "";

		/// <summary>The number is written "H.." (a lathe's tool offset) rather than "T..".</summary>
		[DataMember] public bool IsH { get; set; }

		public double Dia => Diameter;

		/// <summary>"T1:φ10" (number, separator, diameter).</summary>
		public string ToolNoStrWithToolDia(string separator) => "T" + No + separator + "φ" + Diameter;

		/// <summary>The tool with its number (a tool list read as number and tool).</summary>
		public void Deconstruct(out int no, out Tool tool)
		{
			no = No;
			tool = this;
		}
	}

	/// <summary>The tools of one path (NC channel) of a machine.</summary>
	[DataContract]
	public class PathTools
	{
		[DataMember] public List<Tool> Items { get; set; } = new List<Tool>();

		/// <summary>The tool of the number (a tool of only that number when the list has none).</summary>
		public Tool Find(int no) => Items.FirstOrDefault(x => x.No == no) ?? new Tool { No = no };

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
		/// <summary>Most tools shown for one machine (a page of the tool list).</summary>
		public const int PageToolLimit = 100;

		[DataMember] public List<PathTools> Paths { get; set; } = new List<PathTools>();

		/// <summary>Tool numbers are written "H.." (else "T..").</summary>
		[DataMember] public bool ToolIsH { get; set; }

		/// <summary>Takes a copy of the tools of every path of another list.</summary>
		public void CopyFrom(Tools src)
		{
			if (src == null) return;
			ToolIsH = src.ToolIsH;
			Paths = src.Paths.Select(p => new PathTools
			{
				Items = p.Items.Select(t => new Tool { No = t.No, Name = t.Name, Type = t.Type, Diameter = t.Diameter, CutterCount = t.CutterCount, Maker = t.Maker, ModelNo = t.ModelNo, IsH = t.IsH }).ToList(),
				ToolTypes = p.ToolTypes.ToList(),
			}).ToList();
		}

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

	/// <summary>A catalogue of tools (the tools a company registered, by path) that tool lists are named from.</summary>
	public class ToolInfos : Tools
	{
	}
}
