using System;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMLib.ToolRelated
{
	/// <summary>
	/// The tool management app: pick a machine, edit its tool list, save it (kept per machine in the
	/// documents folder).
	/// </summary>
	public class ToolsEditForm : MdiChildFormBase
	{
		private readonly ComboBox cboMc = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 300, Dock = DockStyle.Left };
		private readonly KmButton btnSave = new KmButton { Text = "Save", Width = 100, Dock = DockStyle.Left };
		private readonly ToolsEditor editor = new ToolsEditor { Dock = DockStyle.Fill };

		public ToolsEditForm()
		{
			Text = "Tools";
			ConfigPanelVisible = false;
			pnlTool.Controls.Add(btnSave);
			pnlTool.Controls.Add(cboMc);
			pnlMain.Controls.Add(editor);
			cboMc.SelectedIndexChanged += (_, _) => LoadTools();
			btnSave.Click += (_, _) => SaveTools();
			Load += (_, _) =>
			{
				var mcs = DbManager?.GetMcList() ?? new System.Collections.Generic.List<MachineInfo>();
				cboMc.Items.AddRange(mcs.Cast<object>().ToArray());
				cboMc.DisplayMember = "Name";
				if (cboMc.Items.Count > 0) cboMc.SelectedIndex = 0;
			};
		}

		/// <summary>The viewer's data manager (set by the viewer before the window opens).</summary>
		public static DbManager DbManager { get; set; }

		public static string GetMenuId() => "6A1F3C2E-8B4D-4C7A-9E21-7D3B5F0A9C11";

		public override string MenuId => GetMenuId();

		public bool EnableAutoDisplaySoftKey { get; set; }

		/// <summary>Searches the web for a selected catalogue tool (set by the viewer).</summary>
		public Action<Tuple<ToolCatalog, ToolCatalogItem>> OnToolWebSearchDele { get; set; }

		private MachineInfo SelectedMc => cboMc.SelectedItem as MachineInfo;

		private void LoadTools()
		{
			if (SelectedMc == null || DbManager == null) return;
			var tools = new Tools();
			tools.Read(DbManager.EditedToolsPath(SelectedMc.McId));
			tools.AddDefaultPath();
			editor.McInfo = SelectedMc;
			editor.CurrentTools = tools;
		}

		private void SaveTools()
		{
			if (SelectedMc == null || DbManager == null) return;
			editor.CurrentTools.Write(DbManager.EditedToolsPath(SelectedMc.McId));
		}
	}
}
