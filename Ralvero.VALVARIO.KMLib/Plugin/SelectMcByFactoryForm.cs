/*
 * Shows the offered machines in a checkbox tree with one parent node per distinct (Country,
 * Company, Factory) triple and its machines as children, and returns the ticked machines when the
 * dialog closes with OK. Show builds the tree, and Tree_AfterCheck spreads the user's ticks. The
 * checking flag keeps the handler's own changes from re-entering it.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMLib.Plugin
{
	/// <summary>
	/// Picks machines grouped by their site (country / company / factory): ticking a site ticks its machines.
	/// </summary>
	public class SelectMcByFactoryForm : KmDialogBase
	{
		private readonly TreeView tree = new TreeView() { Dock = DockStyle.Fill, CheckBoxes = true };
		private readonly List<MachineInfo> mcs;
		private readonly bool multiSelect;

		/// <param name="mcs">The machines offered.</param>
		/// <param name="multiSelect">Whether several machines may be ticked (else one).</param>
		public SelectMcByFactoryForm(List<MachineInfo> mcs, bool multiSelect)
		{
			this.mcs = mcs;
			this.multiSelect = multiSelect;
			Text = App.ResStr?.Get(nameof(SelectMcByFactoryForm), 1) ?? "";
			tree.AfterCheck += Tree_AfterCheck;
			pnlMain.Controls.Add(tree);
			AddButtons();
			Size = new Size(440, 520);
			Gui.Init(this);
		}

		/// <summary>Shows the machines with the selected ones ticked; the ticked machines at OK, none when cancelled.</summary>
		public List<MachineInfo> Show(IWin32Window owner, List<MachineInfo> selected)
		{
			tree.BeginUpdate();
			foreach (var site in mcs.GroupBy(x => (x.Country, x.Company, x.Factory)))
			{
				// The site label joins only the non-empty parts, so ("JP", "", "F1") gives "JP /
				// F1".
				var node = tree.Nodes.Add(string.Join(" / ", new[] { site.Key.Country, site.Key.Company, site.Key.Factory }.Where(x => string.IsNullOrEmpty(x) == false)));
				foreach (var mc in site)
				{
					node.Nodes.Add(new TreeNode(mc.Name) { Tag = mc, Checked = selected?.Any(x => x.McId == mc.McId) ?? false });
				}
				// A site is ticked only when it has machines and all of them are ticked.
				node.Checked = node.Nodes.Count > 0 && node.Nodes.Cast<TreeNode>().All(x => x.Checked);
				node.Expand();
			}
			tree.EndUpdate();
			if (ShowDialog(owner) != DialogResult.OK) return new List<MachineInfo>();
			// Only machine nodes are read, so a site's own tick never adds anything.
			return tree.Nodes.Cast<TreeNode>().SelectMany(x => x.Nodes.Cast<TreeNode>()).Where(x => x.Checked).Select(x => (MachineInfo)x.Tag).ToList();
		}

		private bool checking;

		private void Tree_AfterCheck(object sender, TreeViewEventArgs e)
		{
			// Changes made in code arrive with Action Unknown and are ignored, as are the
			// handler's own changes, so only the user's clicks spread.
			if (checking || e.Action == TreeViewAction.Unknown) return;
			checking = true;
			try
			{
				if (e.Node.Tag == null)
				{
					// Site nodes have no Tag. In single-select mode, ticking a site unticks its
					// machines instead of ticking them.
					foreach (TreeNode child in e.Node.Nodes) child.Checked = e.Node.Checked && multiSelect;
				}
				else if (multiSelect == false && e.Node.Checked)
				{
					// Ticking one machine unticks the machines of every site. The site nodes
					// themselves are left as they are.
					foreach (var other in tree.Nodes.Cast<TreeNode>().SelectMany(x => x.Nodes.Cast<TreeNode>()).Where(x => x != e.Node)) other.Checked = false;
				}
			}
			finally
			{
				checking = false;
			}
		}
	}
}
