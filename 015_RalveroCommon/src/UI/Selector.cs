/*
 * Implements a tabbed-page style container: the children placed on the Selector are listed as
 * cells of an internal grid, and the one chosen there is shown docked to fill the rest of the area
 * while the others are disabled and parked off-screen. The Selector is also an extender provider,
 * so each direct child gets a ListName caption and a ListVisible flag, held in two dictionaries
 * keyed by the child control. Property setters and child changes call editor.Update; the
 * ConfigToCtl handler rebuilds the grid and the layout from the current state, and the CtlToConfig
 * handler reads the chosen cell back into SelectedControl. SelectorDesigner lets the grid be
 * clicked in the form designer while the Selector itself is the selected component.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms.Design;

namespace Ralvero.Common.UI
{
    [Designer(typeof(SelectorDesigner))]
    [ProvideProperty("ListName", typeof(Control))]
    [ProvideProperty("ListVisible", typeof(Control))]
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class Selector : UserControl, IExtenderProvider
    {
        /// <summary>
        /// Per-child values from the extender properties, keyed by control reference; a child with
        /// no entry uses its Name as caption and counts as visible.
        /// </summary>
        Dictionary<Control, string> ListNames { get; }
        Dictionary<Control, bool> ListVisibles { get; }

        public Selector()
        {
            InitializeComponent();
            this.ListNames = new Dictionary<Control, string>();
            this.ListVisibles = new Dictionary<Control, bool>();
        }

        /// <summary>
        /// Adding or removing a child changes the list, so both overrides ask the editor to rebuild
        /// it.
        /// </summary>
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            this.editor.Update();
        }
        protected override void OnControlRemoved(ControlEventArgs e)
        {
            base.OnControlRemoved(e);
            this.editor.Update();
        }

        /// <summary>
        /// Column width used for list items when each item is a column; 150 until ListItemWidth is
        /// set.
        /// </summary>
        private int _ListItemWidth { get; set; } = 150;

        private void dgvList_SelectionChanged(object sender, EventArgs e)
        {
            this.editor.Update();
        }

        Control _SelectedControl { get; set; }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Control SelectedControl
        {
            get { return this._SelectedControl; }
            // The equality guard keeps repeated assignments from redrawing and from raising
            // SelectionChanged again.
            set
            {
                if (this._SelectedControl == value)
                {
                    return;
                }

                this._SelectedControl = value;
                this.editor.Update(false);
                this.SelectionChanged(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Reads the selection from the grid: no rows or columns gives null, no selected cell falls
        /// back to the first item, otherwise the row or column owning the first selected cell
        /// supplies its Tag. With no visible children the single placeholder item has a null Tag,
        /// so the selection becomes null.
        /// </summary>
        private void RefreshSelectedControl()
        {
            if (this.ListDock.IsHorizontall())
            {
                if (this.dgvList.RowCount <= 0)
                {
                    this.SelectedControl = null;
                    return;
                }
                if (this.dgvList.SelectedCells.Count <= 0)
                {
                    this.SelectedControl = this.dgvList.Rows[0].TagOrDefault<Control>();
                    return;
                }
                this.SelectedControl = this.dgvList.SelectedCells[0].OwningRow.TagOrDefault<Control>();
            }
            else
            {
                if (this.dgvList.ColumnCount <= 0)
                {
                    this.SelectedControl = null;
                    return;
                }
                if (this.dgvList.SelectedCells.Count <= 0)
                {
                    this.SelectedControl = this.dgvList.Columns[0].TagOrDefault<Control>();
                    return;
                }
                this.SelectedControl = this.dgvList.SelectedCells[0].OwningColumn.TagOrDefault<Control>();
            }
        }

        /// <summary>
        /// Falls back to control.Name when no caption was set.
        /// </summary>
        public string GetListName(Control control)
        {
            if (this.ListNames.ContainsKey(control))
            {
                return this.ListNames[control];
            }
            return control.Name;
        }
        /// <summary>
        /// Unchanged values return early so the list is not rebuilt for nothing.
        /// </summary>
        public void SetListName(Control control, string value)
        {
            if (this.ListNames.ContainsKey(control))
            {
                if (this.ListNames[control] == value)
                {
                    return;
                }
                this.ListNames[control] = value;
            }
            else
            {
                this.ListNames.Add(control, value);
            }

            this.editor.Update();
        }

        /// <summary>
        /// Children with no entry are listed, so visibility is opt-out.
        /// </summary>
        public bool GetListVisible(Control control)
        {
            if (this.ListVisibles.ContainsKey(control))
            {
                return this.ListVisibles[control];
            }
            return true;
        }
        public void SetListVisible(Control control, bool value)
        {
            if (this.ListVisibles.ContainsKey(control))
            {
                if (this.ListVisibles[control] == value)
                {
                    return;
                }
                this.ListVisibles[control] = value;
            }
            else
            {
                this.ListVisibles.Add(control, value);
            }
            this.editor.Update();
        }

        /// <summary>
        /// Only direct children of this Selector receive the ListName and ListVisible properties.
        /// </summary>
        bool IExtenderProvider.CanExtend(object extender)
        {
            var wExtender = extender as Control;
            return wExtender != null && wExtender.Parent == this;
        }

        /// <summary>
        /// Stored as the grid's row template height; ConfigToCtl copies it onto every row, so a
        /// change shows only after the rebuild.
        /// </summary>
        public int ListItemHeight
        {
            get { return this.dgvList.RowTemplate.Height; }
            set
            {
                if (this.ListItemHeight == value)
                {
                    return;
                }
                this.dgvList.RowTemplate.Height = value;
                this.editor.Update();
            }
        }
        public int ListItemWidth
        {
            get { return this._ListItemWidth; }
            set
            {
                if (this._ListItemWidth == value)
                {
                    return;
                }
                this._ListItemWidth = value;
                this.editor.Update();
            }
        }

        /// <summary>
        /// These pass straight through to the grid and do not trigger a rebuild.
        /// </summary>
        public int ListWidth { get { return this.dgvList.Width; } set { this.dgvList.Width = value; } }
        public bool ListVisible { get { return this.dgvList.Visible; } set { this.dgvList.Visible = value; } }
        public bool ListEnabled { get { return this.dgvList.Enabled; } set { this.dgvList.Enabled = value; } }
        /// <summary>
        /// Thickness of the gap panel between list and content; 5 until SplitterSize is set.
        /// </summary>
        private int _SplitterSize { get; set; } = 5;

        /// <summary>
        /// Rebuilds the whole list and page layout from the children, their extender values, the
        /// dock side and the current selection.
        /// </summary>
        private void editor_ConfigToCtl(object sender, EventArgs e)
        {
            // WinForms docks controls from the end of the Controls collection first, so keeping
            // pnlList last lets it claim its edge before the selected child fills the remainder. A
            // newly added child lands at the end, which is why the panel is moved back.
            if (1 <= this.Controls.Count && this.Controls[this.Controls.Count - 1] != this.pnlList)
            {
                this.Controls.Remove(this.pnlList);
                this.Controls.Add(this.pnlList);
            }

            // Targets are the children with ListVisible true, in Controls order; their position
            // decides their place in the list.
            var targets = new List<Control>();

            foreach (var ctl in this.SelectableControls)
            {
                if (this.GetListVisible(ctl))
                {
                    targets.Add(ctl);
                }
            }

            // Cells and grid lines take the background color so items show no borders; the hover
            // color is derived from the selection color, which is why the ListSelectionBackColor
            // and ListBackColor setters trigger a rebuild.
            this.dgvList.DefaultCellStyle.BackColor = this.dgvList.BackgroundColor;
            this.dgvList.MouseOverCellStyle.Target = DataGridViewMouseOverCellStyleTarget.Cell;
            this.dgvList.MouseOverCellStyle.BackColor = this.dgvList.DefaultCellStyle.SelectionBackColor.ChangeA(80);
            this.dgvList.GridColor = this.dgvList.BackgroundColor;
            this.dgvList.CellBorderStyle = DataGridViewCellBorderStyle.None;
            // When IsHorizontall is true, items are rows of one column that fills the width;
            // otherwise items are columns of one row, each ListItemWidth wide.
            this.dgvList.ColumnCount = this.ListDock.IsHorizontall() ? 1 : targets.Count.ToOver(1);
            foreach (var column in this.dgvList.Columns.ToList())
            {
                column.ReadOnly = true;
                column.Resizable = DataGridViewTriState.False;
                column.SortMode = DataGridViewColumnSortMode.NotSortable;
                column.AutoSizeMode = this.ListDock.IsHorizontall() ? DataGridViewAutoSizeColumnMode.Fill : DataGridViewAutoSizeColumnMode.None;
                // With no targets the placeholder item gets zero width and height so nothing
                // shows.
                column.Width = targets.Any() ? this.ListItemWidth : 0;
                column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            }
            this.dgvList.RowCount = this.ListDock.IsHorizontall() ? targets.Count.ToOver(1) : 1;
            foreach (var row in this.dgvList.Rows.ToList())
            {
                row.Height = targets.Any() ? this.dgvList.RowTemplate.Height : 0;
            }

            // Each cell gets its caption and its row or column gets the child as Tag; those tags
            // are what RefreshSelectedControl and the highlight sync below read back.
            for (int i = 0; i < targets.Count.ToOver(1); i++)
            {
                if (this.ListDock.IsHorizontall())
                {
                    this.dgvList[0, i].Value = targets.Any() ? this.GetListName(targets[i]) : "";
                    this.dgvList.Rows[i].Tag = targets.Any() ? targets[i] : null;
                }
                else
                {
                    this.dgvList[i, 0].Value = targets.Any() ? this.GetListName(targets[i]) : "";
                    this.dgvList.Columns[i].Tag = targets.Any() ? targets[i] : null;
                }
            }

            if (this.ListDock.IsVertical())
            {
                this.dgvList.Height = this.dgvList.CalcAutoHeight() - 1;
            }

            // A selection that is null, hidden or removed is replaced by whatever the grid now
            // points at.
            if (targets.Contains(this.SelectedControl).Not())
            {
                this.RefreshSelectedControl();
            }

            // Highlights only the item whose Tag is the selected control, so selections made in
            // code, such as SelectNextControl, show in the grid.
            if (this.ListDock.IsHorizontall())
            {
                this.dgvList.Rows.ToList().ForEach(row =>
                {
                    var ctl = row.TagOrDefault<Control>();
                    row.Cells[0].Selected = (ctl != null && this.SelectedControl != null && ctl == this.SelectedControl);
                });
            }
            else
            {
                this.dgvList.Columns.ToList().ForEach(col =>
                {
                    var ctl = col.TagOrDefault<Control>();
                    this.dgvList[col, 0].Selected = (ctl != null && this.SelectedControl != null && ctl == this.SelectedControl);
                });
            }

            // Both sides are set because only one of them matters for the dock side in use.
            this.pnlSplitter.Height = this.SplitterSize;
            this.pnlSplitter.Width = this.SplitterSize;
            // Unselected children stay in Controls, keeping their extender values and their place
            // in SelectableControls, but are shrunk to nothing, moved far off-screen and disabled.
            foreach (var ctl in this.SelectableControls)
            {
                if (ctl == this.SelectedControl)
                {
                    ctl.Dock = DockStyle.Fill;
                    ctl.Enabled = true;
                }
                else
                {
                    ctl.Location = new Point(-5000, -5000);
                    ctl.Size = new Size(0, 0);
                    ctl.Dock = DockStyle.None;
                    ctl.Enabled = false;
                }
            }
        }

        /// <summary>
        /// All children except the list panel, as a fresh snapshot on each read.
        /// </summary>
        public ReadOnlyCollection<Control> SelectableControls
        {
            get { return this.Controls.Cast<Control>().Where(x => x != this.pnlList).ToList().AsReadOnly(); }
        }
        public ReadOnlyCollection<Control> ListVisibleControls
        {
            get
            {
                var selectableControls = this.SelectableControls;
                return selectableControls.Where(this.GetListVisible).ToList().AsReadOnly();
            }
        }

        /// <summary>
        /// Both checks are false when nothing is selected, even if the list is empty.
        /// </summary>
        public bool SelectedControlIsFirst
        {
            get
            {
                var visibleControls = this.ListVisibleControls;
                return (this.SelectedControl != null && visibleControls.FirstOrDefault() == this.SelectedControl);
            }
        }
        public bool SelectedControlIsLast
        {
            get
            {
                var visibleControls = this.ListVisibleControls;
                return (this.SelectedControl != null && visibleControls.LastOrDefault() == this.SelectedControl);
            }
        }
        /// <summary>
        /// Neighbours come from the visible list only; with visible A, B, C and B selected, next is
        /// C and previous is A. A selection missing from that list gives null.
        /// </summary>
        public Control ListVisibleNextControl
        {
            get
            {
                var visibleControls = this.ListVisibleControls;
                var index = visibleControls.IndexOf(this.SelectedControl);
                if (index <= -1)
                {
                    return null;
                }
                return visibleControls.ValueOrDefault(index + 1);
            }
        }
        public Control ListVisiblePrevControl
        {
            get
            {
                var visibleControls = this.ListVisibleControls;
                var index = visibleControls.IndexOf(this.SelectedControl);
                if (index <= -1)
                {
                    return null;
                }
                return visibleControls.ValueOrDefault(index - 1);
            }
        }

        /// <summary>
        /// Does nothing at either end of the list, so the selection never wraps around.
        /// </summary>
        public void SelectNextControl()
        {
            var visibleControl = this.ListVisibleNextControl;
            if (visibleControl != null)
            {
                this.SelectedControl = visibleControl;
            }
        }
        public void SelectPrevControl()
        {
            var visibleControl = this.ListVisiblePrevControl;
            if (visibleControl != null)
            {
                this.SelectedControl = visibleControl;
            }
        }


        /// <summary>
        /// Ties grid clicks to SelectedControl: the grid's SelectionChanged handler calls
        /// editor.Update, and this handler pulls the clicked item from the grid.
        /// </summary>
        private void editor_CtlToConfig(object sender, EventArgs e)
        {
            this.RefreshSelectedControl();
        }

        /// <summary>
        /// Called by SelectorDesigner when the mouse enters the control in the designer.
        /// </summary>
        internal void Draw()
        {
            this.editor.Update();
        }

        public BorderStyle ListBorderStyle
        {
            get { return this.dgvList.BorderStyle; }
            set { this.dgvList.BorderStyle = value; }
        }
        public Color ListBackColor
        {
            get { return this.dgvList.BackgroundColor; }
            set
            {
                if (this.dgvList.BackgroundColor == value)
                {
                    return;
                }

                this.dgvList.BackgroundColor = value;
                this.editor.Update(false);
            }
        }
        /// <summary>
        /// Foreground colors are only read from the cell style, so no rebuild follows this change.
        /// </summary>
        public Color ListForeColor
        {
            get { return this.dgvList.DefaultCellStyle.ForeColor; }
            set
            {
                if (this.dgvList.DefaultCellStyle.ForeColor == value)
                {
                    return;
                }
                this.dgvList.DefaultCellStyle.ForeColor = value;
            }
        }
        public Color ListSelectionBackColor
        {
            get { return this.dgvList.DefaultCellStyle.SelectionBackColor; }
            set
            {
                if (this.dgvList.DefaultCellStyle.SelectionBackColor == value)
                {
                    return;
                }
                this.dgvList.DefaultCellStyle.SelectionBackColor = value;
                this.editor.Update(false);
            }
        }
        public Color ListSelectionForeColor
        {
            get { return this.dgvList.DefaultCellStyle.SelectionForeColor; }
            set
            {
                if (this.dgvList.DefaultCellStyle.SelectionForeColor == value)
                {
                    return;
                }
                this.dgvList.DefaultCellStyle.SelectionForeColor = value;
            }
        }
        /// <summary>
        /// DockStyle.None is turned into Left so the list always sits on an edge. The grid and
        /// splitter share the panel's dock; the grid was added to the panel last, so it is docked
        /// first at the edge and the splitter lies between it and the pages.
        /// </summary>
        public DockStyle ListDock
        {
            get { return this.pnlList.Dock; }
            set
            {
                if (this.pnlList.Dock == value)
                {
                    return;
                }

                this.pnlList.Dock = value == DockStyle.None ? DockStyle.Left : value;
                this.dgvList.Dock = this.pnlList.Dock;
                this.pnlSplitter.Dock = this.pnlList.Dock;
                this.editor.Update(false);
            }
        }
        public int SplitterSize
        {
            get { return this._SplitterSize; }
            set
            {
                if (this._SplitterSize == value)
                {
                    return;
                }
                this._SplitterSize = value;
                this.editor.Update(false);
            }
        }

        /// <summary>
        /// Starts with an empty handler so it can be raised without a null check.
        /// </summary>
        public event EventHandler SelectionChanged = (a, b) => { };

        private IContainer components;
        private DataGridViewEx dgvList;
        private Panel pnlList;
        private Panel pnlSplitter;
        private Editor editor;

        /// <summary>
        /// components owns the editor, which was created with it.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the list panel, grid, splitter and editor and wires the grid and editor handlers;
        /// the row template height of 21 is the starting ListItemHeight, and the auto-sizing panel
        /// follows the grid's size.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            var cellStyle = new DataGridViewCellStyle();
            var mouseOverCellStyle = new DataGridViewMouseOverCellStyle();
            var sortOption = new DataGridViewSortOption();
            this.pnlList = new Panel();
            this.pnlSplitter = new Panel();
            this.dgvList = new DataGridViewEx();
            this.editor = new Editor(this.components);
            this.pnlList.SuspendLayout();
            ((ISupportInitialize)this.dgvList).BeginInit();
            this.SuspendLayout();
            //
            // pnlList
            //
            this.pnlList.AutoSize = true;
            this.pnlList.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            this.pnlList.Controls.Add(this.pnlSplitter);
            this.pnlList.Controls.Add(this.dgvList);
            this.pnlList.Dock = DockStyle.Left;
            this.pnlList.Location = new Point(0, 0);
            this.pnlList.Name = "pnlList";
            this.pnlList.Size = new Size(185, 336);
            this.pnlList.TabIndex = 25;
            //
            // pnlSplitter
            //
            this.pnlSplitter.Dock = DockStyle.Left;
            this.pnlSplitter.Location = new Point(180, 0);
            this.pnlSplitter.Name = "pnlSplitter";
            this.pnlSplitter.Size = new Size(5, 336);
            this.pnlSplitter.TabIndex = 25;
            //
            // dgvList
            //
            this.dgvList.AllowUserToAddRows = false;
            this.dgvList.AllowUserToDeleteRows = false;
            this.dgvList.AllowUserToResizeColumns = false;
            this.dgvList.AllowUserToResizeRows = false;
            this.dgvList.BackgroundColor = Color.White;
            this.dgvList.BorderColor = SystemColors.ControlDarkDark;
            this.dgvList.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvList.ColumnHeadersVisible = false;
            cellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
            cellStyle.BackColor = Color.White;
            cellStyle.Font = new Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, 128);
            cellStyle.ForeColor = SystemColors.ControlText;
            cellStyle.SelectionBackColor = SystemColors.Highlight;
            cellStyle.SelectionForeColor = SystemColors.HighlightText;
            cellStyle.WrapMode = DataGridViewTriState.False;
            this.dgvList.DefaultCellStyle = cellStyle;
            this.dgvList.Dock = DockStyle.Left;
            this.dgvList.DoubleBuffered = true;
            this.dgvList.GridColor = Color.White;
            this.dgvList.HideSelection = false;
            this.dgvList.Location = new Point(0, 0);
            mouseOverCellStyle.BackColor = Color.Empty;
            mouseOverCellStyle.ColumnFrozenIgnore = false;
            mouseOverCellStyle.ForeColor = Color.Empty;
            mouseOverCellStyle.RowFrozenIgnore = false;
            mouseOverCellStyle.SelectionBackColor = Color.Empty;
            mouseOverCellStyle.SelectionForeColor = Color.Empty;
            mouseOverCellStyle.Target = DataGridViewMouseOverCellStyleTarget.None;
            this.dgvList.MouseOverCellStyle = mouseOverCellStyle;
            this.dgvList.MultiSelect = false;
            this.dgvList.Name = "dgvList";
            this.dgvList.ReadOnlyCellSkip = false;
            this.dgvList.RowHeadersVisible = false;
            this.dgvList.RowTemplate.Height = 21;
            this.dgvList.ScrollBars = ScrollBars.Vertical;
            this.dgvList.SelectionMode = DataGridViewSelectionMode.CellSelect;
            this.dgvList.ShowCellErrors = false;
            this.dgvList.ShowEditingIcon = false;
            this.dgvList.ShowRowErrors = false;
            this.dgvList.Size = new Size(180, 336);
            sortOption.ValueEmptyIsLast = false;
            this.dgvList.SortOption = sortOption;
            this.dgvList.TabIndex = 24;
            this.dgvList.UseEditMenu = false;
            this.dgvList.SelectionChanged += new EventHandler(this.dgvList_SelectionChanged);
            //
            // editor
            //
            this.editor.ConfigToCtl += new EventHandler(this.editor_ConfigToCtl);
            this.editor.CtlToConfig += new EventHandler(this.editor_CtlToConfig);
            //
            // Selector
            //
            this.AutoScaleMode = AutoScaleMode.None;
            this.Controls.Add(this.pnlList);
            this.Name = "Selector";
            this.Size = new Size(376, 336);
            this.pnlList.ResumeLayout(false);
            ((ISupportInitialize)this.dgvList).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }

    /// <summary>
    /// At design time the Selector accepts dropped child controls, and mouse input goes to the
    /// control itself only while the Selector is the selected component.
    /// </summary>
    class SelectorDesigner : ParentControlDesigner
    {
        /// <summary>
        /// True while this designer's Selector is among the selected components, as refreshed on
        /// each selection change.
        /// </summary>
        bool CtlSelected { get; set; }

        public override void Initialize(IComponent component)
        {
            base.Initialize(component);
            //抽出したアクティブコンポーネント
            var sSelection = (ISelectionService)this.GetService(typeof(ISelectionService));
            if (sSelection != null)
            {
                sSelection.SelectionChanged += new EventHandler(OnSelectionChanged);
            }
        }
        /// <summary>
        /// Removing a new delegate for the same method and instance detaches the handler added in
        /// Initialize.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                //抽出したアクティブコンポーネント
                var sSelection = (ISelectionService)this.GetService(typeof(ISelectionService));
                if (sSelection != null)
                {
                    sSelection.SelectionChanged -= new EventHandler(OnSelectionChanged);
                }
            }
            base.Dispose(disposing);
        }
        /// <summary>
        /// Resets first so that deselecting the Selector turns hit-testing off again.
        /// </summary>
        private void OnSelectionChanged(object sender, EventArgs e)
        {
            this.CtlSelected = false;
            //抽出したアクティブコンポーネント
            var sSelection = (ISelectionService)this.GetService(typeof(ISelectionService));
            if (sSelection == null)
            {
                return;
            }

            var selectedComps = sSelection.GetSelectedComponents();
            foreach (var comp in selectedComps)
            {
                if (comp.Equals(this.Component))
                {
                    this.CtlSelected = true;
                }
            }
        }
        /// <summary>
        /// Returning true passes mouse input to the control, so grid clicks switch pages in the
        /// designer; otherwise clicks select components as usual.
        /// </summary>
        protected override bool GetHitTest(System.Drawing.Point point)
        {
            return this.CtlSelected;
        }

        protected override void OnMouseEnter()
        {
            base.OnMouseEnter();

            (this.Component as Selector)?.Draw();
        }
    }
}
