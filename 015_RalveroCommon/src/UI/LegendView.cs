/*
 * Shows a chart legend as a grid inside a WinForms user control, with one entry per
 * LegendViewItem. Items come from chart series, which are filtered by visibility and ShowInLegend
 * and flagged as highlighted or checked, or they are added directly. Every change to the items and
 * every layout setter ends in the private Invalidate, which sets a dirty flag and requests a
 * repaint. OnPaint rebuilds the grid only while that flag is set: it picks one of four layouts
 * from ItemAlignment, spreads spare width over the NotSet columns and clears the flag. Each item
 * cell keeps its LegendViewItem in Tag, and click handling, check-state sync and ScrollAt use that
 * Tag to map cells back to items.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Design;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Steema.TeeChart.Styles;

namespace Ralvero.Common.UI
{
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class LegendView : UserControl
    {
        /// <summary>
        /// Has no setter, so SetItems refills this same list through Initialize instead of
        /// replacing it. List order is the order of entries in the grid.
        /// </summary>
        private List<LegendViewItem> _Items {
            get;
        }

        /// <summary>
        /// Starts with an empty handler so the click handler can raise the event without a null
        /// check.
        /// </summary>
        public event EventHandler<LegendViewItemClickEventArgs> ItemClick = (a, b) => { };

        /// <summary>
        /// Dirty flag for the grid contents. The private Invalidate sets it, and OnPaint clears it
        /// after a rebuild, so a paint with no pending change leaves the grid alone.
        /// </summary>
        private bool ItemUpdated {
            get;
            set;
        }

        private LegendItemAlignment _ItemAlignment;

        /// <summary>
        /// In the Left layout this is the full width of one entry, mark included. In the Top layout
        /// it is the grid width, and a value of 0 or less together with AutoSize lets the width
        /// follow the content.
        /// </summary>
        private int _ItemWidth = 100;

        private int _ItemHeight = 30;

        private int _ItemSeparatorSize = 4;

        private int _MarkWidth = 20;

        /// <summary>
        /// Sets the wrap mode of every name column in every layout.
        /// </summary>
        private bool _WordWrap;

        /// <summary>
        /// When true, the name text takes the item's own color. In LeftSmall it also swaps the cell
        /// so the text shows the item color on the control's back color.
        /// </summary>
        private bool _ColorTextEnabled = false;

        /// <summary>
        /// Color.Empty means highlighted items keep the normal text color and only turn bold.
        /// </summary>
        private Color _HighlightForeColor = Color.Empty;

        /// <summary>
        /// Check boxes exist only in the Top layout. OnPaint forces this back to false for the
        /// other three layouts.
        /// </summary>
        private bool _checkVisible = false;

        /// <summary>
        /// When true, SetItems keeps series whose Visible is false. ShowInLegend is still required
        /// either way.
        /// </summary>
        public bool CanContainInvisibleSeries {
            get;
            set;
        }

        /// <summary>
        /// _Items is created after InitializeComponent, and the call to Invalidate marks the
        /// still-empty grid dirty so the first paint builds it.
        /// </summary>
        public LegendView()
        {
            InitializeComponent();

            _Items = new List<LegendViewItem>();
            Invalidate();
        }

        public bool CheckVisible
        {
            get {
                return _checkVisible;
            }
            set {
                Property.Set(ref this._checkVisible, value, this.Invalidate);
            }
        }

        /// <summary>
        /// A live view of the internal list, not a copy, so it reflects later SetItems or AddItem
        /// calls.
        /// </summary>
        public IEnumerable<LegendViewItem> Items => this._Items;

        public void ClearItem()
        {
            _Items.Clear();
            Invalidate();
        }

        public int ItemCount => _Items.Count;

        /// <summary>アイテム追加</summary>
        /// <param name="name">表示名(nullと空文字が指定可能)</param>
        /// <param name="color">アイテムの背景色(Emptyと透明が指定可能)</param>
        public void AddItem(string name, Color color)
        {
            // A direct item has no series and starts neither highlighted nor checked. The
            // LegendViewItem constructor normalises its color.
            _Items.Add(new LegendViewItem(name, color, null, false, false));
            Invalidate();
        }

        public void AddEmptyItem()
        {
            // Adds a placeholder with no text and Color.Empty: it takes a slot in the layout but
            // draws no mark color.
            AddItem("", Color.Empty);
        }

        public void SetItems(TChartEx chart)
        {
            SetItems(chart.GetSeriesList());
        }

        public void SetItems(TChartEx chart, IEnumerable<Series> highlightSeries)
        {
            SetItems(chart.GetSeriesList(), highlightSeries);
        }

        public void SetItems(TChartEx chart, IEnumerable<Series> highlightSeries, IEnumerable<Series> checkedSeries)
        {
            SetItems(chart.GetSeriesList(), highlightSeries, checkedSeries);
        }

        /// <summary>
        /// The shorter overloads pass empty lists, so nothing is highlighted or checked.
        /// </summary>
        public void SetItems(IEnumerable<Series> series)
        {
            SetItems(series, new List<Series>());
        }

        public void SetItems(IEnumerable<Series> series, IEnumerable<Series> highlightSeries)
        {
            SetItems(series, highlightSeries, new List<Series>());
        }

        /// <summary>
        /// Example: series A is visible and shown in the legend, B is hidden, and C has
        /// ShowInLegend false. The result is only A, or A and B when CanContainInvisibleSeries is
        /// set. The highlight and checked sequences are turned into lists first, so each
        /// List.Contains test does not enumerate the caller's sequence again.
        /// </summary>
        public void SetItems(IEnumerable<Series> series, IEnumerable<Series> highlightSeries, IEnumerable<Series> checkedSeries)
        {
            var h = highlightSeries.ToList();
            var c = checkedSeries.ToList();
            var ans = new List<LegendViewItem>();
            foreach (var i in series) {
                if (CanContainInvisibleSeries || i.Visible) {
                    if (i.ShowInLegend) {
                        ans.Add(new LegendViewItem(i.Title, i.Color, i, h.Contains(i), c.Contains(i)));
                    }
                }
            }
            SetItems(ans);
        }

        public void SetItems(IEnumerable<LegendViewItem> items)
        {
            _Items.Initialize(items);
            Invalidate();
        }

        /// <summary>
        /// Shadows Control.Invalidate, so calls inside this class reach this method and set the
        /// dirty flag. Code outside the class that calls Invalidate on a LegendView reference gets
        /// the base method, which repaints without a rebuild. Each MinimumSize dimension of 0 or
        /// less is raised to 1 first.
        /// </summary>
        private void Invalidate()
        {
            if (this.MinimumSize.Width <= 0) this.MinimumSize = new Size(1, this.MinimumSize.Height);
            if (this.MinimumSize.Height <= 0) this.MinimumSize = new Size(this.MinimumSize.Width, 1);
            ItemUpdated = true;
            base.Invalidate();
        }

        /// <summary>
        /// HorizonFill, Left and LeftSmall put every item in one row. Top gives each item its own
        /// row plus a separator row.
        /// </summary>
        public LegendItemAlignment ItemAlignment
        {
            get {
                return _ItemAlignment;
            }
            set {
                Property.Set(ref _ItemAlignment, value, Invalidate);
            }
        }

        public int ItemWidth
        {
            get {
                return _ItemWidth;
            }
            set {
                Property.Set(ref _ItemWidth, value, Invalidate);
            }
        }

        public int ItemHeight
        {
            get {
                return _ItemHeight;
            }
            set {
                Property.Set(ref _ItemHeight, value, Invalidate);
            }
        }

        public int ItemSeparatorSize
        {
            get {
                return _ItemSeparatorSize;
            }
            set {
                Property.Set(ref _ItemSeparatorSize, value, Invalidate);
            }
        }

        public int MarkWidth
        {
            get {
                return _MarkWidth;
            }
            set {
                Property.Set(ref _MarkWidth, value, Invalidate);
            }
        }

        public bool WordWrap
        {
            get {
                return _WordWrap;
            }
            set {
                Property.Set(ref _WordWrap, value, Invalidate);
            }
        }

        public bool ColorTextEnabled
        {
            get {
                return _ColorTextEnabled;
            }
            set {
                Property.Set(ref _ColorTextEnabled, value, Invalidate);
            }
        }

        public Color HighlightForeColor
        {
            get {
                return _HighlightForeColor;
            }
            set {
                Property.Set(ref _HighlightForeColor, value, Invalidate);
            }
        }

        /// <summary>
        /// Skin.Async runs the callback, and BeginInvoke posts the rebuild request back to the
        /// control's thread.
        /// </summary>
        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);

            Skin.Async(() => {
                this.BeginInvoke(Invalidate);
            });
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (ItemUpdated) {
                // Setting this inside OnPaint goes through the property setter. Any dirty flag
                // that setter raises is cleared again at the end of this block.
                if (ItemAlignment.EqualsAny(LegendItemAlignment.HorizonFill, LegendItemAlignment.Left, LegendItemAlignment.LeftSmall)) {
                    CheckVisible = false;
                }

                // A back or fore color with any transparency is replaced by the system control
                // colors. Border, background and grid lines all take the back color, so no cell
                // borders show.
                var bColor = (this.BackColor.A != 255) ? SystemColors.Control : this.BackColor;
                var fColor = (this.ForeColor.A != 255) ? SystemColors.ControlText : this.ForeColor;
                this.dgvLegend.DefaultCellStyle.SetColors(fColor, bColor);
                this.dgvLegend.BorderColor = bColor;
                this.dgvLegend.BackgroundColor = bColor;
                this.dgvLegend.GridColor = bColor;
                this.dgvLegend.DefaultCellStyle.Font = this.Font;

                // The single-row layouts need plain text columns, so columns left by the Top layout
                // (such as its check-box column) are removed first.
                if (ItemAlignment != LegendItemAlignment.Top && this.dgvLegend.Columns.ToList().Any(x => x.GetType() != typeof(DataGridViewTextBoxColumn))) {
                    this.dgvLegend.Columns.Clear();
                }

                // Two columns per item: a color mark at MarkWidth and a name column left on
                // NotSet. AutoResizeColumn later splits the spare width evenly among the name
                // columns.
                ItemAlignment.Switch()
                    .Case(LegendItemAlignment.HorizonFill, () => {
                        this.dgvLegend.ReadOnly = true;
                        this.dgvLegend.Dock = DockStyle.Fill;
                        this.SetScrollBars(ScrollBars.None);
                        this.dgvLegend.ColumnCount = (_Items.Count * 2);
                        this.dgvLegend.RowCount = 1;
                        // The single row is as tall as the grid, which is docked to fill the
                        // control.
                        this.dgvLegend.Rows[0].Height = this.dgvLegend.Height;
                        foreach (var i in _Items.Indexes()) {
                            var item = _Items[i];
                            var c0 = this.dgvLegend[(i * 2), 0];
                            var c1 = this.dgvLegend[(i * 2) + 1, 0];
                            c0.OwningColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                            c0.OwningColumn.Width = this.MarkWidth;
                            c0.Style.SetColors(item.Color, item.Color);
                            c0.Tag = item;

                            c1.OwningColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet;
                            c1.OwningColumn.DefaultCellStyle.WrapMode = this.WordWrap ? DataGridViewTriState.True : DataGridViewTriState.False;
                            c1.Value = item.Name;
                            c1.Style.SetForeColors(GetForeColor(item, fColor));
                            c1.Style.Font = this.Font.CreateBoldChangedFont(item.IsHighlight);
                            c1.Tag = item;
                        }
                    })
                    .Case(LegendItemAlignment.Left, () => {
                        this.dgvLegend.ReadOnly = true;
                        // The control shrinks or grows to the grid width only when AutoSize is on
                        // and it is not docked vertically.
                        var autoResize = this.AutoSize && this.Dock.IsVertical().Not();
                        this.dgvLegend.Dock = this.AutoSize ? this.Dock : DockStyle.Fill;
                        this.dgvLegend.Height = ItemHeight;
                        this.SetScrollBars(ScrollBars.None);
                        this.dgvLegend.ColumnCount = (_Items.Count * 3);
                        this.dgvLegend.RowCount = 1;
                        this.dgvLegend.Rows[0].Height = this.dgvLegend.Height;
                        foreach (var i in _Items.Indexes()) {
                            var item = _Items[i];
                            var c0 = this.dgvLegend[(i * 3), 0];
                            var c1 = this.dgvLegend[(i * 3) + 1, 0];
                            var c2 = this.dgvLegend[(i * 3) + 2, 0];
                            c0.OwningColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                            c0.OwningColumn.Width = this.MarkWidth;
                            c0.Style.SetColors(item.Color, item.Color);
                            c0.Tag = item;

                            c1.OwningColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                            c1.OwningColumn.Width = (this.ItemWidth - this.MarkWidth).ToOver(0);
                            c1.OwningColumn.DefaultCellStyle.WrapMode = this.WordWrap ? DataGridViewTriState.True : DataGridViewTriState.False;
                            c1.Value = item.Name;
                            c1.Style.SetForeColors(GetForeColor(item, fColor));
                            c1.Style.Font = this.Font.CreateBoldChangedFont(item.IsHighlight);
                            c1.Tag = item;

                            c2.OwningColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                            c2.OwningColumn.Width = this.ItemSeparatorSize;
                        }
                        if (autoResize) {
                            this.dgvLegend.ResizeAutoWidth();
                            this.Width = this.dgvLegend.Width;
                        }
                    })
                    .Case(LegendItemAlignment.LeftSmall, () => {
                        this.dgvLegend.ReadOnly = true;
                        var autoResize = this.AutoSize && this.Dock.IsVertical().Not();
                        this.dgvLegend.Dock = this.AutoSize ? this.Dock : DockStyle.Fill;
                        this.dgvLegend.Height = ItemHeight;
                        this.SetScrollBars(ScrollBars.None);
                        this.dgvLegend.ColumnCount = (_Items.Count * 2);
                        this.dgvLegend.RowCount = 1;
                        this.dgvLegend.Rows[0].Height = this.dgvLegend.Height;
                        foreach (var i in _Items.Indexes()) {
                            var item = _Items[i];
                            var c0 = this.dgvLegend[(i * 2), 0];
                            var c1 = this.dgvLegend[(i * 2) + 1, 0];
                            c0.Style.SetForeColors(ColorTextEnabled ? item.Color : item.Color.BackToFore());
                            c0.Style.SetBackColors(ColorTextEnabled ? bColor : item.Color);
                            c0.OwningColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells;
                            c0.OwningColumn.DefaultCellStyle.WrapMode = this.WordWrap ? DataGridViewTriState.True : DataGridViewTriState.False;
                            c0.Value = item.Name;
                            c0.Style.Font = this.Font.CreateBoldChangedFont(item.IsHighlight);
                            c0.Tag = item;

                            c1.OwningColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                            c1.OwningColumn.Width = this.ItemSeparatorSize;
                            c1.OwningColumn.Visible = this.ItemSeparatorSize >= 1;
                        }
                        if (autoResize) {
                            this.dgvLegend.ResizeAutoWidth();
                            this.Width = this.dgvLegend.Width;
                        }
                    })
                    .Case(LegendItemAlignment.Top, () => {
                        this.dgvLegend.ReadOnly = false;
                        // The width follows the content only when ItemWidth is 0 or less. The
                        // height follows the content whenever the control is not docked
                        // horizontally.
                        var autoResizeW = this.AutoSize && this.Dock.IsVertical().Not() && ItemWidth <= 0;
                        var autoResizeH = this.AutoSize && this.Dock.IsHorizontall().Not();
                        this.dgvLegend.Dock = this.AutoSize ? this.Dock : DockStyle.Fill;
                        if (autoResizeW.Not()) {
                            dgvLegend.Width = ItemWidth;
                        }
                        this.SetScrollBars(ScrollBars.Vertical);
                        var c1Type = (CheckVisible ? typeof(DataGridViewCheckBoxExColumn) : typeof(DataGridViewTextBoxColumn));
                        // The two columns are rebuilt only when their count or types no longer
                        // match, for example after CheckVisible changes between a check-box column
                        // and a text column.
                        if ((this.dgvLegend.ColumnCount != 2) ||
                            (this.dgvLegend.Columns[0].GetType() != typeof(DataGridViewTextBoxColumn)) ||
                            (this.dgvLegend.Columns[1].GetType() != c1Type)) {
                            this.dgvLegend.Columns.Clear();
                            this.dgvLegend.Columns.Add(new DataGridViewTextBoxColumn());
                            this.dgvLegend.Columns.Add((DataGridViewColumn)c1Type.CreateInstance());
                        }
                        // Two rows per item: item i sits on row 2i and its separator on row 2i+1.
                        // Three items give six rows.
                        dgvLegend.RowCount = (_Items.Count * 2);
                        var c0 = dgvLegend.Columns[0];
                        c0.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                        c0.Width = MarkWidth;
                        c0.ReadOnly = true;
                        var c1 = dgvLegend.Columns[1];
                        c1.AutoSizeMode = autoResizeW ? DataGridViewAutoSizeColumnMode.AllCellsExceptHeader : DataGridViewAutoSizeColumnMode.Fill;
                        c1.DefaultCellStyle.WrapMode = this.WordWrap ? DataGridViewTriState.True : DataGridViewTriState.False;
                        c1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
                        c1.ReadOnly = CheckVisible.Not();
                        foreach (var i in _Items.Indexes()) {
                            var item = _Items[i];
                            dgvLegend.Rows[(i * 2)].Height = ItemHeight;
                            dgvLegend.Rows[(i * 2) + 1].Height = ItemSeparatorSize;
                            dgvLegend[0, (i * 2)].Style.SetColors(item.Color, item.Color);
                            dgvLegend[0, (i * 2)].Tag = item;

                            if (CheckVisible) {
                                // A check-box cell holds the check state in Value and shows the
                                // name through the cell's Text.
                                dgvLegend[1, (i * 2)].Value = item.IsChecked;
                                dgvLegend[1, (i * 2)].AsCheckEx().Text = item.Name;
                            } else {
                                dgvLegend[1, (i * 2)].Value = item.Name;
                            }
                            dgvLegend[1, (i * 2)].Style.Font = this.Font.CreateBoldChangedFont(item.IsHighlight);
                            dgvLegend[1, (i * 2)].Style.SetForeColors(GetForeColor(item, fColor));
                            dgvLegend[1, (i * 2)].Tag = item;
                        }
                        // When both flags hold, the height is fitted before the width.
                        if (autoResizeH) {
                            dgvLegend.ResizeAutoHeight();
                            this.Height = dgvLegend.Height;
                        }
                        if (autoResizeW) {
                            dgvLegend.ResizeAutoWidth();
                            this.Width = dgvLegend.Width;
                        }
                    });
                
                // Column widths are spread after the refresh. The flag is cleared last, so a
                // rebuild that throws leaves it set and the next paint tries again.
                dgvLegend.Refresh();
                AutoResizeColumn();
                ItemUpdated = false;
            }
            base.OnPaint(e);
        }

        /// <summary>
        /// Scrolls to every cell whose item belongs to the given series, one after another. When
        /// the mark and name cells both match, the last cell the enumeration yields decides the
        /// final position.
        /// </summary>
        public void ScrollAt(Series series)
        {
            foreach (DataGridViewCell i in dgvLegend) {
                var item = i.TagOrDefault<LegendViewItem>();
                if (item != null) {
                    if (item.Series == series) {
                        dgvLegend.ScrollAt(i.ColumnIndex, i.RowIndex);
                    }
                }
            }
        }

        /// <summary>
        /// Matches by reference on the item, so an equal-looking item built separately is not
        /// found.
        /// </summary>
        public void ScrollAt(LegendViewItem items)
        {
            foreach (DataGridViewCell i in dgvLegend) {
                var item = i.TagOrDefault<LegendViewItem>();
                if (item != null) {
                    if (item == items) {
                        dgvLegend.ScrollAt(i.ColumnIndex, i.RowIndex);
                    }
                }
            }
        }

        /// <summary>
        /// The base is the item color when ColorTextEnabled is on, otherwise the given fore color.
        /// A highlight color wins only for highlighted items and only when it is not Empty.
        /// </summary>
        private Color GetForeColor(LegendViewItem item, Color baseColor)
        {
            var ans = ColorTextEnabled ? item.Color : baseColor;
            if (item.IsHighlight) {
                if (HighlightForeColor.IsEmpty.Not()) {
                    ans = HighlightForeColor;
                }
            }
            return ans;
        }

        /// <summary>
        /// Assigns only when the value differs, so repaints that rebuild the grid do not reset the
        /// scroll bars needlessly.
        /// </summary>
        private void SetScrollBars(ScrollBars value)
        {
            if (this.dgvLegend.ScrollBars == value) return;
            this.dgvLegend.ScrollBars = value;
        }

        private void LegendView_Resize(object sender, EventArgs e)
        {
            AutoResizeColumn();
        }

        /// <summary>
        /// Columns whose AutoSizeMode is anything but NotSet count as fixed, and the grid width
        /// left over is split through Div among the NotSet columns. Example: a 500-pixel
        /// HorizonFill grid with three items has marks totalling 60, so each name column gets 146.
        /// With no NotSet columns, as in Top, nothing is resized.
        /// </summary>
        private void AutoResizeColumn()
        {
            int fixWidth = dgvLegend.Columns.ToList().Where(x => x.AutoSizeMode != DataGridViewAutoSizeColumnMode.NotSet).Sum(x => x.Width);
            fixWidth = dgvLegend.Width - fixWidth;
            var autoResizeCols = dgvLegend.Columns.ToList().Where(x => x.AutoSizeMode == DataGridViewAutoSizeColumnMode.NotSet).ToList();
            int width = (fixWidth.Div(autoResizeCols.Count, 0).ToOver(0));
            autoResizeCols.ForEach(x => {
                x.Width = width;
            });
        }

        /// <summary>
        /// In check mode, the state of every check-box cell is first copied into its item's
        /// IsChecked, so handlers see current states. A click on a separator cell, which has no
        /// Tag, raises no event.
        /// </summary>
        private void dgvLegend_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            if (CheckVisible) {
                foreach (DataGridViewCell i in dgvLegend) {
                    var c = i as DataGridViewCheckBoxCellEx;
                    if (c != null) {
                        var item = i.TagOrDefault<LegendViewItem>();
                        if (item != null) {
                            item.IsChecked = c.GetValue(false);
                        }
                    }
                }
            }

            if (dgvLegend.ContainsCell(e.ColumnIndex, e.RowIndex)) {
                var item = dgvLegend[e].TagOrDefault<LegendViewItem>();
                if (item == null) return;

                ItemClick(this, new LegendViewItemClickEventArgs(item));
            }
        }

        private IContainer components;

        /// <summary>
        /// Owned by the control. Its colors, font and cell styles are overwritten by OnPaint on
        /// each rebuild.
        /// </summary>
        private DataGridViewEx dgvLegend;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the grid with no headers, no user editing of rows or columns, no cell borders and
        /// no scroll bars. It also hooks the cell-click and resize handlers that drive ItemClick
        /// and column spreading.
        /// </summary>
        private void InitializeComponent()
        {
            DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
            DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
            DataGridViewMouseOverCellStyle dataGridViewMouseOverCellStyle1 = new DataGridViewMouseOverCellStyle();
            DataGridViewSortOption dataGridViewSortOption1 = new DataGridViewSortOption();
            this.dgvLegend = new DataGridViewEx();
            ((ISupportInitialize)(this.dgvLegend)).BeginInit();
            this.SuspendLayout();
            this.dgvLegend.AllowUserToAddRows = false;
            this.dgvLegend.AllowUserToDeleteRows = false;
            this.dgvLegend.AllowUserToResizeColumns = false;
            this.dgvLegend.AllowUserToResizeRows = false;
            this.dgvLegend.BackgroundColor = Color.WhiteSmoke;
            this.dgvLegend.BorderColor = SystemColors.ControlDarkDark;
            this.dgvLegend.BorderStyle = BorderStyle.None;
            this.dgvLegend.CellBorderStyle = DataGridViewCellBorderStyle.None;
            this.dgvLegend.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText;
            dataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = SystemColors.Control;
            dataGridViewCellStyle1.Font = new Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = Color.White;
            dataGridViewCellStyle1.SelectionForeColor = SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = DataGridViewTriState.True;
            this.dgvLegend.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvLegend.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvLegend.ColumnHeadersVisible = false;
            dataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = Color.WhiteSmoke;
            dataGridViewCellStyle2.Font = new Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle2.ForeColor = SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = Color.WhiteSmoke;
            dataGridViewCellStyle2.SelectionForeColor = Color.Black;
            dataGridViewCellStyle2.WrapMode = DataGridViewTriState.False;
            this.dgvLegend.DefaultCellStyle = dataGridViewCellStyle2;
            this.dgvLegend.Dock = DockStyle.Fill;
            this.dgvLegend.DoubleBuffered = true;
            this.dgvLegend.Font = new Font("MS UI Gothic", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(128)));
            this.dgvLegend.HideSelection = false;
            this.dgvLegend.Location = new Point(0, 0);
            this.dgvLegend.Margin = new Padding(0);
            dataGridViewMouseOverCellStyle1.BackColor = Color.Empty;
            dataGridViewMouseOverCellStyle1.ColumnFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.ForeColor = Color.Empty;
            dataGridViewMouseOverCellStyle1.RowFrozenIgnore = false;
            dataGridViewMouseOverCellStyle1.SelectionBackColor = Color.Empty;
            dataGridViewMouseOverCellStyle1.SelectionForeColor = Color.Empty;
            dataGridViewMouseOverCellStyle1.Target = DataGridViewMouseOverCellStyleTarget.None;
            this.dgvLegend.MouseOverCellStyle = dataGridViewMouseOverCellStyle1;
            this.dgvLegend.MultiSelect = false;
            this.dgvLegend.Name = "dgvLegend";
            this.dgvLegend.ReadOnly = true;
            this.dgvLegend.ReadOnlyCellSkip = false;
            this.dgvLegend.RowHeadersVisible = false;
            this.dgvLegend.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing;
            this.dgvLegend.RowTemplate.Height = 17;
            this.dgvLegend.ScrollBars = ScrollBars.None;
            this.dgvLegend.Size = new Size(687, 91);
            dataGridViewSortOption1.ValueEmptyIsLast = false;
            this.dgvLegend.SortOption = dataGridViewSortOption1;
            this.dgvLegend.TabIndex = 2;
            this.dgvLegend.UseEditMenu = false;
            this.dgvLegend.CellClick += new DataGridViewCellEventHandler(this.dgvLegend_CellClick);
            this.AutoScaleMode = AutoScaleMode.None;
            this.Controls.Add(this.dgvLegend);
            this.Margin = new Padding(0);
            this.Name = "LegendView";
            this.Size = new Size(687, 91);
            this.Resize += new EventHandler(this.LegendView_Resize);
            ((ISupportInitialize)(this.dgvLegend)).EndInit();
            this.ResumeLayout(false);
        }
    }


    /// <summary>
    /// One legend entry. Its setters are internal, so only this assembly changes an item after
    /// creation, as the click handler does with IsChecked.
    /// </summary>
    public class LegendViewItem
    {
        public string Name {
            get;
            internal set;
        }

        public Color Color {
            get;
            internal set;
        }

        public Series Series {
            get;
            internal set;
        }

        public bool IsHighlight {
            get;
            internal set;
        }

        public bool IsChecked {
            get;
            internal set;
        }

        public LegendViewItem(string name, Color color) : this(name, color, null, false, false)
        {
        }

        /// <summary>
        /// A color other than Empty or Transparent goes through ChangeA(255). Those two are kept as
        /// given so an item can have no visible mark.
        /// </summary>
        public LegendViewItem(string name, Color color, Series series, bool isHighlight, bool isChecked)
        {
            this.Name = name;
            this.Color = color;
            if (this.Color.EqualsAny(Color.Empty, Color.Transparent).Not()) {
                this.Color = this.Color.ChangeA(255);
            }
            this.Series = series;
            this.IsHighlight = isHighlight;
            this.IsChecked = isChecked;
        }
    }

    /// <summary>
    /// The constructor is internal, so only this assembly raises the event with an item.
    /// </summary>
    public class LegendViewItemClickEventArgs : EventArgs
    {
        public LegendViewItem Item {
            get;
        }

        internal LegendViewItemClickEventArgs(LegendViewItem item)
        {
            this.Item = item;
        }
    }
}
