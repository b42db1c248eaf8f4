/*
 * Two modal pick-one dialogs built on grids. SelectForm shows named items in one column, and
 * GridSelectForm shows raw items across columns whose text comes from functions the caller
 * supplies. The caller fills items (and columns) and may set an index or value before showing the
 * dialog. The Load handler copies the items into grid rows and highlights the stored index. OK
 * copies the highlighted row back into SelectedIndex and closes with DialogResult.OK, so callers
 * read SelectedIndex or SelectedValue after the dialog returns. Each SelectedIndex assignment runs
 * ValidateIndex, which keeps the index a valid list position or -1.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    public class SelectForm<T> : Form
    {
        /// <summary>
        /// Row i of the grid shows Items[i].Name, so grid row indexes and list indexes are
        /// interchangeable.
        /// </summary>
        List<Nameable<T>> Items { get; set; }
        /// <summary>
        /// ValidateIndex writes this backing member directly; if it went through SelectedIndex,
        /// whose setter calls ValidateIndex, it would recurse.
        /// </summary>
        int _SelectedIndex { get; set; }

        public SelectForm()
        {
            InitializeComponent();
            ControlMixIn.ChangeFont(this);

            // Items must exist before the next line, because the SelectedIndex setter reads it;
            // with the list empty the index stays -1.
            Items = new List<Nameable<T>>();
            SelectedIndex = -1;
            btnCancel.Text = ResStr(1);
            Text = ResStr(2);

            // Row height is the font's preferred height for the sample text plus 15, which
            // replaces the designer's fixed 25 so rows scale with the font set above.
            dgvItems.RowTemplate.Height = FontMixIn.PreferredHeight(dgvItems.Font, "123AQZ") + 15;
            dgvItems.MouseOverCellStyle.BackColor =
                SystemColors.Highlight.ChangeA(20);
            dgvItems.MouseOverCellStyle.SelectionBackColor =
                SystemColors.Highlight.ChangeA(20);
        }

        private void SelectForm_Load(object sender, EventArgs e)
        {
            // Validates again in case SelectedIndex was set before SetItems. For example, with no
            // items yet, SelectedIndex = 3 collapses to -1, and SetItems later turns that into 0,
            // so set the items first.
            ValidateIndex();

            // The label is docked to the top, so hiding a blank one lets the filled grid take its
            // space.
            lblMsg.Visible = lblMsg.Text.IsNullOrWhiteSpace().Not();

            dgvItems.RowCount = Items.Count;
            for (int i = 0; i < Items.Count; i++)
            {
                dgvItems[0, i].Value = Items[i].Name;
            }
            // Skips the highlight when SelectedIndex is -1, which here only happens when the list
            // is empty.
            if (dgvItems.Rows.ToList().ContainsIndex(SelectedIndex))
            {
                dgvItems.CurrentCell = dgvItems[0, SelectedIndex];
                dgvItems[0, SelectedIndex].Selected = true;
            }
            btnOk.Enabled = Items.Any();
        }
        public string Message
        {
            get { return lblMsg.Text; }
            set
            {
                lblMsg.Text = value;
            }
        }
        private void btnOk_Click(object sender, EventArgs e)
        {
            // If no row is highlighted, RefreshIndex assigns -1, but ValidateIndex then turns that
            // into 0 whenever items exist, so OK never reports -1 for a non-empty list.
            RefreshIndex();
            DialogResult = DialogResult.OK;
            Close();
        }
        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
        public void SetItems(IEnumerable<Nameable<T>> items)
        {
            // The sequence is enumerated once into a list of this form's own, so later changes to
            // the caller's collection don't reach the dialog.
            Items = new List<Nameable<T>>(items);
            ValidateIndex();
        }
        public void SetItems(IList<T> items)
        {
            // Each row's text is the value's ToString().
            SetItems(items.Select(x => new Nameable<T>(x.ToString(), x)));
        }
        public void SetItems(IList<T> items, Func<T, string> nameConvertFunc)
        {
            SetItems(items.Select(x => new Nameable<T>(nameConvertFunc(x), x)));
        }

        private void RefreshIndex()
        {
            foreach (DataGridViewRow row in dgvItems.Rows)
            {
                if (row.Selected)
                {
                    SelectedIndex = row.Index;
                    return;
                }
            }
            SelectedIndex = -1;
        }
        private void ValidateIndex()
        {
            // An index inside the list is kept. Otherwise the index falls back to the first item,
            // or to -1 when the list is empty.
            if (Items.ContainsIndex(_SelectedIndex)) { return; }
            if (Items.Any())
            {
                _SelectedIndex = 0;
            }
            else
            {
                _SelectedIndex = -1;
            }
            return;
        }

        public int SelectedIndex
        {
            get { return _SelectedIndex; }
            set
            {
                _SelectedIndex = value;
                ValidateIndex();
            }
        }

        public T SelectedValue
        {
            get
            {
                // Gives default(T) when no item is selected.
                return Items.ContainsIndex(SelectedIndex) ?
                    Items[SelectedIndex].Value : default(T);
            }
            set
            {
                // The first match wins. IComparable values match when CompareTo returns 0, and
                // other values match through Equals. If nothing matches, the current index is left
                // unchanged.
                for (int i = 0; i < Items.Count; i++)
                {
                    bool result = (Items[i].Value is IComparable) ?
                        (((IComparable)Items[i].Value).CompareTo(value) == 0)
                        : Items[i].Value.Equals(value);

                    if (result)
                    {
                        SelectedIndex = i;
                        return;
                    }
                }
            }
        }
        /// <summary>
        /// Captions are looked up by number in the "SelectForm" section of the program's resource
        /// strings.
        /// </summary>
        static private string ResStr(int no)
        { return Program.ResStr.Get("SelectForm", no); }

        private void dgvItems_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // Double-clicking routes through the OK button, so it takes the same RefreshIndex and
            // close path as clicking OK.
            btnOk.PerformClick();
        }

        private void dgvItems_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                // Marking the key as handled keeps the grid from applying its own Enter behaviour
                // of moving to the next row.
                e.Handled = true;
                btnOk.PerformClick();
            }
        }

        /// <summary>
        /// Recolours the dialog for a dark theme and uses a stronger hover tint (40 instead of 20)
        /// so it still shows on the dark background.
        /// </summary>
        public void ChangeToDark()
        {
            BackColor = DarkMode.BackColor;
            lblMsg.ForeColor = DarkMode.TextColor;

            dgvItems.BackgroundColor = DarkMode.DarkBackColor;
            dgvItems.GridColor = DarkMode.LightBackColor.Blend(DarkMode.VeryLightBackColor, 0.3);
            dgvItems.ForeColor = DarkMode.TextColor;
            dgvItems.DefaultCellStyle.BackColor = DarkMode.DarkBackColor;
            dgvItems.MouseOverCellStyle.BackColor =
                SystemColors.Highlight.ChangeA(40);
            dgvItems.MouseOverCellStyle.SelectionBackColor =
                SystemColors.Highlight.ChangeA(40);
            // Each column's own cell style overrides the grid default, so each column is
            // recoloured too.
            foreach (var column in dgvItems.Columns.ToList())
            {
                column.DefaultCellStyle.BackColor = DarkMode.DarkBackColor;
            }

            DarkMode.InitButton(btnOk);
            DarkMode.InitButton(btnCancel);
        }

        private System.ComponentModel.IContainer components = null;
        private Panel panel1;
        private ButtonEx btnCancel;
        private ButtonEx btnOk;
        private DataGridViewEx dgvItems;
        private Label lblMsg;
        private Panel panel2;
        private DataGridViewTextBoxColumn Column1;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Panel1 holds the buttons at the bottom, panel2 is a 3-pixel spacer above it, the label
        /// sits at the top and the grid fills the rest. The grid is single-select and read-only and
        /// selects whole rows.
        /// </summary>
        private void InitializeComponent()
        {
            DataGridViewMouseOverCellStyle mouseOverCellStyle = new DataGridViewMouseOverCellStyle();
            this.panel1 = new Panel();
            this.btnCancel = new ButtonEx();
            this.btnOk = new ButtonEx();
            this.lblMsg = new Label();
            this.panel2 = new Panel();
            this.dgvItems = new DataGridViewEx();
            this.Column1 = new DataGridViewTextBoxColumn();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvItems)).BeginInit();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.btnCancel);
            this.panel1.Controls.Add(this.btnOk);
            this.panel1.Dock = DockStyle.Bottom;
            this.panel1.Location = new Point(3, 291);
            this.panel1.Margin = new Padding(4);
            this.panel1.Name = "panel1";
            this.panel1.Size = new Size(466, 42);
            this.panel1.TabIndex = 0;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = AnchorStyles.None;
            this.btnCancel.Location = new Point(237, 6);
            this.btnCancel.Margin = new Padding(4);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new Size(112, 31);
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "||キャンセル||";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
            // 
            // btnOk
            // 
            this.btnOk.Anchor = AnchorStyles.None;
            this.btnOk.Location = new Point(117, 6);
            this.btnOk.Margin = new Padding(4);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new Size(112, 31);
            this.btnOk.TabIndex = 0;
            this.btnOk.Text = "OK";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new EventHandler(this.btnOk_Click);
            // 
            // lblMsg
            // 
            this.lblMsg.Dock = DockStyle.Top;
            this.lblMsg.Location = new Point(3, 3);
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.Size = new Size(466, 48);
            this.lblMsg.TabIndex = 2;
            this.lblMsg.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // panel2
            // 
            this.panel2.Dock = DockStyle.Bottom;
            this.panel2.Location = new Point(3, 288);
            this.panel2.Name = "panel2";
            this.panel2.Size = new Size(466, 3);
            this.panel2.TabIndex = 3;
            // 
            // dgvItems
            // 
            this.dgvItems.AllowUserToAddRows = false;
            this.dgvItems.AllowUserToDeleteRows = false;
            this.dgvItems.AllowUserToResizeColumns = false;
            this.dgvItems.AllowUserToResizeRows = false;
            this.dgvItems.BackgroundColor = Color.White;
            this.dgvItems.BorderColor = SystemColors.ControlDarkDark;
            this.dgvItems.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvItems.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvItems.ColumnHeadersVisible = false;
            this.dgvItems.Columns.AddRange(new DataGridViewColumn[] {
            this.Column1});
            this.dgvItems.Dock = DockStyle.Fill;
            this.dgvItems.DoubleBuffered = true;
            this.dgvItems.GridColor = Color.White;
            this.dgvItems.HideSelection = false;
            this.dgvItems.Location = new Point(3, 51);
            mouseOverCellStyle.BackColor = Color.Empty;
            mouseOverCellStyle.ColumnFrozenIgnore = false;
            mouseOverCellStyle.ForeColor = Color.Empty;
            mouseOverCellStyle.RowFrozenIgnore = false;
            mouseOverCellStyle.SelectionBackColor = Color.Empty;
            mouseOverCellStyle.SelectionForeColor = Color.Empty;
            mouseOverCellStyle.Target = DataGridViewMouseOverCellStyleTarget.Row;
            this.dgvItems.MouseOverCellStyle = mouseOverCellStyle;
            this.dgvItems.MultiSelect = false;
            this.dgvItems.Name = "dgvItems";
            this.dgvItems.ReadOnlyCellSkip = false;
            this.dgvItems.RowHeadersVisible = false;
            this.dgvItems.RowTemplate.Height = 25;
            this.dgvItems.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvItems.ShowCellErrors = false;
            this.dgvItems.ShowCellToolTips = false;
            this.dgvItems.ShowEditingIcon = false;
            this.dgvItems.ShowRowErrors = false;
            this.dgvItems.Size = new Size(466, 237);
            this.dgvItems.TabIndex = 1;
            this.dgvItems.UseEditMenu = false;
            this.dgvItems.CellDoubleClick += new DataGridViewCellEventHandler(this.dgvItems_CellDoubleClick);
            this.dgvItems.KeyDown += new KeyEventHandler(this.dgvItems_KeyDown);
            // 
            // Column1
            // 
            this.Column1.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            this.Column1.HeaderText = "Column1";
            this.Column1.Name = "Column1";
            this.Column1.ReadOnly = true;
            this.Column1.Resizable = DataGridViewTriState.False;
            this.Column1.SortMode = DataGridViewColumnSortMode.NotSortable;
            // 
            // SelectForm
            // 
            this.AutoScaleMode = AutoScaleMode.None;
            this.ClientSize = new Size(472, 336);
            this.ControlBox = false;
            this.Controls.Add(this.dgvItems);
            this.Controls.Add(this.lblMsg);
            this.Controls.Add(this.panel2);
            this.Controls.Add(this.panel1);
            this.Font = new Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.Margin = new Padding(4);
            this.Name = "SelectForm";
            this.Padding = new Padding(3);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "||選択||";
            this.Load += new EventHandler(this.SelectForm_Load);
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvItems)).EndInit();
            this.ResumeLayout(false);
        }
    }

    /// <summary>
    /// 選択フォーム
    /// </summary>
    public class GridSelectForm<T> : DialogBase
    {
        /// <summary>
        /// ValueFuncs[i] produces the text of column i for each item, so both lists grow together
        /// through AddColumn.
        /// </summary>
        List<T> Items { get; } = new List<T>();
        List<Func<T, string>> ValueFuncs { get; } = new List<Func<T, string>>();
        int _SelectedIndex { get; set; }

        public GridSelectForm()
        {
            InitializeComponent();
            ControlMixIn.ChangeFont(this);
            ControlMixIn.RefreshTabIndex(this);

            // Unlike SelectForm, nothing is selected by default; ValidateIndex here only ever
            // falls back to -1.
            SelectedIndex = -1;
            dgvItems.MouseOverCellStyle.BackColor =
                SystemColors.Highlight.ChangeA(20);
            dgvItems.MouseOverCellStyle.SelectionBackColor =
                SystemColors.Highlight.ChangeA(20);
        }

        public int SelectedIndex
        {
            get { return _SelectedIndex; }
            set
            {
                _SelectedIndex = value;
                ValidateIndex();
            }
        }
        private void ValidateIndex()
        {
            if (Items.ContainsIndex(_SelectedIndex)) { return; }
            _SelectedIndex = -1;
            return;
        }



        public string Message
        {
            get { return lblMsg.Text; }
            set { lblMsg.Text = value; }
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            RefreshIndex();
            DialogResult = DialogResult.OK;
            Close();
        }
        private void btnCancel_Click(object sender, EventArgs e)
        {
            DialogResult = DialogResult.Cancel;
            Close();
        }
        private void SelectGridForm_Load(object sender, EventArgs e)
        {
            // Filling rows can move the grid's current cell, and the CurrentCellChanged and
            // SelectionChanged handlers then overwrite SelectedIndex. The caller's choice is saved
            // here and restored below. For example, with 4 set beforehand, a jump to row 0 during
            // filling would otherwise leave 0.
            var oldIndex = SelectedIndex;

            ValidateIndex();
            lblMsg.Visible = lblMsg.Text.IsNullOrWhiteSpace().Not();

            dgvItems.RowCount = Items.Count;
            // Every row gets one cell per value function, so AddColumn must have been called for
            // each column before the form loads.
            Items.ForEach((rowIndex, item) =>
            {
                var row = dgvItems.Rows[rowIndex];
                ValueFuncs.ForEach((colIndex, valueFunc) =>
                {
                    row.Cell(colIndex).Value = valueFunc(item);
                });
            });
            dgvItems.AutoResizeColumnsAsync(DataGridViewAutoSizeColumnsMode.AllCells);

            // A caller index of -1 is not restored, so whatever row the grid made current stays
            // selected.
            if (oldIndex >= 0)
            {
                SelectedIndex = oldIndex;
            }
            if (dgvItems.Rows.ToList().ContainsIndex(SelectedIndex))
            {
                var index = SelectedIndex;
                dgvItems.CurrentCell = dgvItems[0, index];
                dgvItems[0, index].Selected = true;
            }
            // OK is enabled only while a valid row is selected.
            Draw();
        }

        private void RefreshIndex()
        {
            foreach (DataGridViewRow row in dgvItems.Rows)
            {
                if (row.Selected)
                {
                    SelectedIndex = row.Index;
                    return;
                }
            }
            SelectedIndex = -1;
        }

        public void SetItems(IList<T> items)
        {
            // SelectedIndex is not revalidated here; the Load handler does that.
            Items.Initialize(items);
        }

        public DataGridViewTextBoxColumn AddColumn(Func<T, string> valueFunc)
        {
            return AddColumn("", valueFunc);
        }
        public DataGridViewTextBoxColumn AddColumn(string name, Func<T, string> valueFunc)
        {
            // The function and the grid column are appended in the same order, which keeps
            // function i matched with column i.
            ValueFuncs.Add(valueFunc);
            dgvItems.ColumnCount++;

            var c = dgvItems.Columns.ToList().Last() as DataGridViewTextBoxColumn;
            c.HeaderText = name;
            // Header text uses a size-10 copy of the grid font.
            c.HeaderCell.Style.Font = dgvItems.Font.CreateSizeChangedFont(10);
            c.ReadOnly = true;
            // Programmatic sorting keeps header clicks from reordering rows, which would break the
            // row-index-to-Items mapping that SelectedValue relies on.
            c.SortMode = DataGridViewColumnSortMode.Programmatic;
            c.Resizable = DataGridViewTriState.True;
            return c;
        }

        private void Draw()
        {
            btnOk.Enabled = Items.ContainsIndex(SelectedIndex);
        }

        private void dgvItems_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // Header double-clicks report index -1 and must not confirm the dialog.
            if (e.ColumnIndex < 0 || e.RowIndex < 0) { return; }
            btnOk.PerformClick();
        }
        private void dgvItems_CurrentCellChanged(object sender, EventArgs e)
        {
            // Keeps SelectedIndex following the current row, or -1 when there is none, and
            // refreshes the OK button.
            SelectedIndex = dgvItems.CurrentCell?.RowIndex ?? -1;
            Draw();
        }


        public T SelectedValue
        {
            get
            {
                return Items.ContainsIndex(SelectedIndex) ?
                    Items[SelectedIndex] : default(T);
            }
            set
            {
                // Uses the same matching as SelectForm, but compares the items themselves.
                for (int i = 0; i < Items.Count; i++)
                {
                    bool result = (Items[i] is IComparable) ?
                        (((IComparable)Items[i]).CompareTo(value) == 0)
                        : Items[i].Equals(value);

                    if (result)
                    {
                        SelectedIndex = i;
                        return;
                    }
                }
            }
        }

        public Color SelectionBackColor
        {
            get { return dgvItems.DefaultCellStyle.SelectionBackColor; }
            set
            {
                dgvItems.DefaultCellStyle.SelectionBackColor = value;
            }
        }

        public bool ColumnHeadersVisible
        {
            get { return dgvItems.ColumnHeadersVisible; }
            set { dgvItems.ColumnHeadersVisible = value; }
        }

        private void dgvItems_SelectionChanged(object sender, EventArgs e)
        {
            // Same sync as the CurrentCellChanged handler, so either event keeps the index and the
            // OK button current.
            SelectedIndex = dgvItems.CurrentCell?.RowIndex ?? -1;
            Draw();
        }

        private System.ComponentModel.IContainer components = null;
        private Panel panel1;
        private ButtonEx btnCancel;
        private ButtonEx btnOk;
        private Label lblMsg;
        private DataGridViewEx dgvItems;
        private Panel panel2;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The button panel sits at the bottom and the message label at the top. The grid fills a
        /// padded panel between them, and the window is resizable.
        /// </summary>
        private void InitializeComponent()
        {
            DataGridViewMouseOverCellStyle mouseOverCellStyle = new DataGridViewMouseOverCellStyle();
            this.panel1 = new Panel();
            this.btnCancel = new ButtonEx();
            this.btnOk = new ButtonEx();
            this.lblMsg = new Label();
            this.dgvItems = new DataGridViewEx();
            this.panel2 = new Panel();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvItems)).BeginInit();
            this.panel2.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.btnCancel);
            this.panel1.Controls.Add(this.btnOk);
            this.panel1.Dock = DockStyle.Bottom;
            this.panel1.Location = new Point(0, 525);
            this.panel1.Margin = new Padding(4);
            this.panel1.Name = "panel1";
            this.panel1.Size = new Size(884, 36);
            this.panel1.TabIndex = 2;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = AnchorStyles.None;
            this.btnCancel.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnCancel.BackgroundSize = 0;
            this.btnCancel.DisabledImage = null;
            this.btnCancel.EnabledImage = null;
            this.btnCancel.FillColor = Color.Transparent;
            this.btnCancel.FillColor2 = Color.Transparent;
            this.btnCancel.Location = new Point(449, 3);
            this.btnCancel.Margin = new Padding(4);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new Size(112, 30);
            this.btnCancel.Style = ButtonStyle.Reflection;
            this.btnCancel.TabIndex = 3;
            this.btnCancel.Text = "キャンセル";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
            // 
            // btnOk
            // 
            this.btnOk.Anchor = AnchorStyles.None;
            this.btnOk.BackgroundImageLayout = ImageLayout.Stretch;
            this.btnOk.BackgroundSize = 0;
            this.btnOk.DisabledImage = null;
            this.btnOk.EnabledImage = null;
            this.btnOk.FillColor = Color.Transparent;
            this.btnOk.FillColor2 = Color.Transparent;
            this.btnOk.Location = new Point(329, 3);
            this.btnOk.Margin = new Padding(4);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new Size(112, 30);
            this.btnOk.Style = ButtonStyle.Reflection;
            this.btnOk.TabIndex = 2;
            this.btnOk.Text = "OK";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new EventHandler(this.btnOk_Click);
            // 
            // lblMsg
            // 
            this.lblMsg.Dock = DockStyle.Top;
            this.lblMsg.Location = new Point(0, 0);
            this.lblMsg.Name = "lblMsg";
            this.lblMsg.Size = new Size(884, 48);
            this.lblMsg.TabIndex = 6;
            this.lblMsg.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // dgvItems
            // 
            this.dgvItems.AllowUserToAddRows = false;
            this.dgvItems.AllowUserToDeleteRows = false;
            this.dgvItems.AllowUserToResizeColumns = false;
            this.dgvItems.AllowUserToResizeRows = false;
            this.dgvItems.BorderColor = SystemColors.ControlDarkDark;
            this.dgvItems.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            this.dgvItems.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvItems.Dock = DockStyle.Fill;
            this.dgvItems.DoubleBuffered = true;
            this.dgvItems.EnableHeadersVisualStyles = false;
            this.dgvItems.HideSelection = false;
            this.dgvItems.Location = new Point(3, 3);
            mouseOverCellStyle.BackColor = Color.FromArgb(20, 128, 128, 150);
            mouseOverCellStyle.ColumnFrozenIgnore = false;
            mouseOverCellStyle.ForeColor = Color.Empty;
            mouseOverCellStyle.RowFrozenIgnore = false;
            mouseOverCellStyle.SelectionBackColor = Color.FromArgb(20, 128, 128, 150);
            mouseOverCellStyle.SelectionForeColor = Color.Empty;
            mouseOverCellStyle.Target = DataGridViewMouseOverCellStyleTarget.Row;
            this.dgvItems.MouseOverCellStyle = mouseOverCellStyle;
            this.dgvItems.MultiSelect = false;
            this.dgvItems.Name = "dgvItems";
            this.dgvItems.ReadOnlyCellSkip = false;
            this.dgvItems.RowHeadersVisible = false;
            this.dgvItems.RowTemplate.Height = 30;
            this.dgvItems.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dgvItems.ShowCellErrors = false;
            this.dgvItems.ShowCellToolTips = false;
            this.dgvItems.ShowEditingIcon = false;
            this.dgvItems.ShowRowErrors = false;
            this.dgvItems.Size = new Size(878, 474);
            this.dgvItems.TabIndex = 7;
            this.dgvItems.UseEditMenu = false;
            this.dgvItems.CellDoubleClick += new DataGridViewCellEventHandler(this.dgvItems_CellDoubleClick);
            this.dgvItems.CurrentCellChanged += new EventHandler(this.dgvItems_CurrentCellChanged);
            this.dgvItems.SelectionChanged += new EventHandler(this.dgvItems_SelectionChanged);
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.dgvItems);
            this.panel2.Dock = DockStyle.Fill;
            this.panel2.Location = new Point(0, 48);
            this.panel2.Name = "panel2";
            this.panel2.Padding = new Padding(3, 3, 3, 0);
            this.panel2.Size = new Size(884, 477);
            this.panel2.TabIndex = 8;
            // 
            // GridSelectForm
            // 
            this.AutoScaleMode = AutoScaleMode.None;
            this.ClientSize = new Size(884, 561);
            this.Controls.Add(this.panel2);
            this.Controls.Add(this.lblMsg);
            this.Controls.Add(this.panel1);
            this.Font = new Font("MS UI Gothic", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.FormBorderStyle = FormBorderStyle.Sizable;
            this.Name = "GridSelectForm";
            this.Text = "選択";
            this.Load += new EventHandler(this.SelectGridForm_Load);
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvItems)).EndInit();
            this.panel2.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
