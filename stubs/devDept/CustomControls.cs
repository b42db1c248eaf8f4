// Stand-in for the commercial 3D CAD control library (namespaces devDept.*), written from the way
// 021_Bridavel calls it. This file: devDept.CustomControls, the assembly tree beside the viewer (a
// plain TreeView of the model's blocks and entities) and the namespaces the files only import.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using devDept.Eyeshot;
using devDept.Eyeshot.Control;
using devDept.Eyeshot.Entities;

namespace devDept.CustomControls
{
    /// <summary>The assembly tree with its context menu.</summary>
    public class AssemblyTreeViewEx : UserControl
    {
        public AssemblyTreeViewEx()
        {
            AssemblyTreeView = new AssemblyTreeView { Dock = DockStyle.Fill };
            Controls.Add(AssemblyTreeView);
        }

        public AssemblyTreeView AssemblyTreeView { get; }

        /// <summary>The viewer whose model the tree shows.</summary>
        public Workspace Environment { get => AssemblyTreeView.Environment; set => AssemblyTreeView.Environment = value; }

        public void InitializeContextMenu() { }

        /// <summary>Rebuilds the tree from the viewer's model.</summary>
        public void RefreshTree()
        {
            if (Environment != null) AssemblyTreeView.PopulateRecursively(Environment.Entities, null);
        }
    }

    /// <summary>What a tree node's Tag holds: the entity and the block references above it.</summary>
    public class AssemblyTreeNodeData
    {
        public AssemblyTreeNodeData(Entity entity, Stack<BlockReference> parents) { Entity = entity; Parents = parents; }
        public Entity Entity { get; }
        public Stack<BlockReference> Parents { get; }
    }

    /// <summary>A tree of the model: a "RootBlock" node, under it the top-level entities, and under each
    /// block reference the entities of its block. It keeps a list of selected nodes and items.</summary>
    public class AssemblyTreeView : TreeView
    {
        public Workspace Environment { get; set; }
        public List<TreeNode> SelectedNodes { get; } = new List<TreeNode>();
        public List<SelectedItem> SelectedItems { get; } = new List<SelectedItem>();

        public AssemblyTreeView() { HideSelection = false; }

        public void ClearTree() { Nodes.Clear(); SelectedNodes.Clear(); SelectedItems.Clear(); }

        public void PopulateRecursively(EntityList entities, Stack<BlockReference> parents)
        {
            BeginUpdate();
            ClearTree();
            var root = new TreeNode(Environment?.Blocks.RootBlockName ?? "RootBlock");
            Nodes.Add(root);
            AddEntities(root.Nodes, entities, parents ?? new Stack<BlockReference>(), 0);
            EndUpdate();
        }

        void AddEntities(TreeNodeCollection nodes, IEnumerable<Entity> entities, Stack<BlockReference> parents, int depth)
        {
            if (depth > 64) return;
            foreach (var e in entities)
            {
                var node = new TreeNode(e is BlockReference br0 ? br0.BlockName : e.GetType().Name) { Tag = new AssemblyTreeNodeData(e, new Stack<BlockReference>(parents.Reverse())) };
                nodes.Add(node);
                if (e is BlockReference br && Environment != null && Environment.Blocks.Contains(br.BlockName))
                {
                    var inner = new Stack<BlockReference>(parents.Reverse());
                    inner.Push(br);
                    AddEntities(node.Nodes, Environment.Blocks[br.BlockName].Entities, inner, depth + 1);
                }
            }
        }

        IEnumerable<TreeNode> AllNodes(TreeNodeCollection nodes)
        {
            foreach (TreeNode n in nodes)
            {
                yield return n;
                foreach (var c in AllNodes(n.Nodes)) yield return c;
            }
        }

        void Mark(TreeNode n, bool on)
        {
            n.BackColor = on ? SystemColors.Highlight : Color.Empty;
            n.ForeColor = on ? SystemColors.HighlightText : Color.Empty;
        }

        public void ClearTreeSelection()
        {
            foreach (var n in SelectedNodes) Mark(n, false);
            SelectedNodes.Clear();
            SelectedItems.Clear();
        }

        /// <summary>Marks the nodes of the entities selected in the viewer.</summary>
        public void SynchScreenSelection(Stack<BlockReference> parents)
        {
            foreach (var n in SelectedNodes) Mark(n, false);
            SelectedNodes.Clear();
            foreach (var n in AllNodes(Nodes))
            {
                if (n.Tag is AssemblyTreeNodeData d && d.Entity != null && d.Entity.Selected)
                {
                    SelectedNodes.Add(n); Mark(n, true); n.EnsureVisible();
                }
            }
        }

        /// <summary>A click selects the node (Ctrl adds to or removes from the selection) and its entity.</summary>
        protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseClick(e);
            if (e.Button != MouseButtons.Left) return;
            bool add = (ModifierKeys & Keys.Control) == Keys.Control;
            if (!add)
            {
                foreach (var n in SelectedNodes) { Mark(n, false); if (n.Tag is AssemblyTreeNodeData od && od.Entity != null) od.Entity.Selected = false; }
                SelectedNodes.Clear(); SelectedItems.Clear();
            }
            var data = e.Node.Tag as AssemblyTreeNodeData;
            if (SelectedNodes.Contains(e.Node))
            {
                SelectedNodes.Remove(e.Node); Mark(e.Node, false);
                if (data?.Entity != null) { data.Entity.Selected = false; SelectedItems.RemoveAll(i => i.Item == data.Entity); }
            }
            else
            {
                SelectedNodes.Add(e.Node); Mark(e.Node, true);
                if (data?.Entity != null) { data.Entity.Selected = true; SelectedItems.Add(new SelectedItem(data.Parents, data.Entity)); }
            }
            SelectedNode = e.Node;
            Environment?.RaiseSelectionChanged();
            Environment?.Invalidate();
        }
    }
}

// Namespaces the program's files import without using a type of them.
namespace devDept.CustomControls.Controls { }
namespace devDept.CustomControls.Forms { }
namespace devDept.CustomControls.Ribbon.Ribbon { }
namespace devDept.CustomControls.Ribbon.RibbonControlView { }
namespace devDept.CustomControls.Win { }
namespace devDept.CustomControls.Win.Docking { }
namespace devDept.Data { }
namespace devDept.DxfReader { }
namespace devDept.Eyeshot.Collections { }
namespace devDept.Eyeshot.Environment { }
namespace devDept.Eyeshot.Heidi { }
namespace devDept.Eyeshot.Labels { }
namespace devDept.Eyeshot.Tessellation { }
namespace devDept.Eyeshot.Translators.StlImport { }
namespace devDept.Graphics
{
    public enum backgroundStyleType { Solid, LinearGradient, TopToBottom, CubeMap, Image }
}
