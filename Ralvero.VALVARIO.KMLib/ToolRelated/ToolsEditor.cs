using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.KMLib.ToolRelated
{
	/// <summary>A tool maker's catalogue entry, as the tool web search gets it.</summary>
	public class ToolCatalogItem
	{
		public string ModelNo1 { get; set; } = "";
		public string Tool_ChipMaker { get; set; } = "";
	}

	/// <summary>A tool maker.</summary>
	public class ToolManufacture
	{
		public string Name { get; set; } = "";
		public string GetName() => Name;
	}

	/// <summary>The tool makers known to the tool list.</summary>
	public class ToolCatalog
	{
		public List<ToolManufacture> Manufactures { get; } = new List<ToolManufacture>();

		public ToolManufacture FindManufacture(string name)
			=> Manufactures.FirstOrDefault(x => x.Name == name) ?? new ToolManufacture { Name = name ?? "" };
	}

	/// <summary>
	/// Edits (or shows) the tool list of a machine's path as a grid: number, name, type, diameter,
	/// cutters, maker, model.
	/// </summary>
	public class ToolsEditor : UserControl
	{
		private readonly KmDataGridView grid = new KmDataGridView { Dock = DockStyle.Fill, AutoGenerateColumns = true };
		private Tools currentTools = new Tools();
		private int pathNo;

		public ToolsEditor()
		{
			Controls.Add(grid);
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Tools CurrentTools
		{
			get => currentTools;
			set
			{
				currentTools = value ?? new Tools();
				Draw();
			}
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public MachineInfo McInfo { get; set; }

		public int PathNo
		{
			get => pathNo;
			set
			{
				pathNo = value;
				Draw();
			}
		}

		public bool ViewOnlyMode
		{
			get => grid.ReadOnly;
			set => grid.ReadOnly = value;
		}

		/// <summary>Writes the tools of a path to a file (set by the owner).</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public Action<string, Tools, int> ToolExportDelegate { get; set; }

		public object BeginCellValue { get; set; }
		public object CutDistList { get; set; }
		public Action DgvDistCopyButtonClick { get; set; }
		public Action DgvTypeButtonClick { get; set; }
		public bool EnabledUsedTools { get; set; }
		public bool HeaderCreated { get; set; }
		public bool IsViewer { get; set; }
		public bool MenuVisible { get; set; } = true;
		public bool PathChangeEnabled { get; set; }
		public Func<bool> ValidateCells { get; set; }

		/// <summary>The catalogue of tools the editor names tools from.</summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ToolInfos ToolInfos { get; private set; } = new ToolInfos();

		/// <summary>Shows the tools, naming them from the catalogue.</summary>
		public void Initialize(ToolInfos toolInfos)
		{
			ToolInfos = toolInfos ?? new ToolInfos();
			Draw();
		}

		private void Draw()
		{
			grid.DataSource = new BindingList<Tool>(currentTools.GetPathTools(pathNo).Items);
		}
	}
}
