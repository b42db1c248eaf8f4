/*
 * Extends the WinForms grid with hover colouring, merged-cell drawing, sorting that keeps empty
 * values last, Tab that skips read-only cells, a border, a copy menu and sizing helpers. It also
 * adds check-box and numeric column types and extension methods for rows, cells, styles and bands.
 * Hover colouring works as a loop: cell-enter and mouse-leave update the tracked cell, the old and
 * new cells are invalidated, and the repaint's formatting step swaps in the hover colours. Spans
 * registered through SetSpan go into a dictionary that every cell paint consults.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>マウスが乗ったセルの色の範囲</summary>
    public enum DataGridViewMouseOverCellStyleTarget
    {
        None, Cell, CellOnly, CellContent, Row, All,
    }

    /// <summary>マウスが乗ったセル (行) の色</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class DataGridViewMouseOverCellStyle
    {
        public DataGridViewMouseOverCellStyleTarget Target { get; set; } = DataGridViewMouseOverCellStyleTarget.None;
        public Color BackColor { get; set; } = Color.Empty;
        public Color ForeColor { get; set; } = Color.Empty;
        public Color SelectionBackColor { get; set; } = Color.Empty;
        public Color SelectionForeColor { get; set; } = Color.Empty;
        /// <summary>固定列には色をつけない</summary>
        public bool ColumnFrozenIgnore { get; set; }
        /// <summary>固定行には色をつけない</summary>
        public bool RowFrozenIgnore { get; set; }
    }

    /// <summary>列見出しのクリックで並べ替えるときの決まり</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class DataGridViewSortOption
    {
        /// <summary>空の値は向きによらず最後に置く</summary>
        public bool ValueEmptyIsLast { get; set; }
    }

    /// <summary>
    /// 表: a border colour, a colour for the cell or row under the mouse, sorting that keeps
    /// empty values last, Tab that skips read-only cells, and a copy menu.
    /// </summary>
    [TypeConverter(typeof(CommentPropertyConverter))]
    public class DataGridViewEx : DataGridView
    {
        /// <summary>
        /// Column and row of the cell under the mouse; (-1, -1) means none, and -1 in one part
        /// alone marks a header cell.
        /// </summary>
        Point _MouseCell = new Point(-1, -1);
        /// <summary>
        /// Non-null exactly while UseEditMenu is true; the getter reads it that way.
        /// </summary>
        ContextMenuStrip _EditMenu;

        public DataGridViewEx()
        {
            DoubleBuffered = true;
            // Rows the grid creates are cloned from this template, so every new row gets RowEx's
            // extra 4 pixels of preferred height.
            RowTemplate = new RowEx();
        }

        /// <summary>
        /// A row sized to its cells' text keeps room for the cell border and the text margins (4 pixels): Mono sizes it
        /// to the text alone, while its text cells draw inside those margins and leave out a line that does not fit whole.
        /// </summary>
        class RowEx : DataGridViewRow
        {
            /// <summary>
            /// For example, a base preferred height of 18 gives 22.
            /// </summary>
            public override int GetPreferredHeight(int rowIndex, DataGridViewAutoSizeRowMode autoSizeRowMode, bool fixedWidth)
                => base.GetPreferredHeight(rowIndex, autoSizeRowMode, fixedWidth) + 4;
        }

        /// <summary>Rows bound to data are sized as AutoSizeRowsMode asks (Mono sizes rows only when the mode is set).</summary>
        protected override void OnDataBindingComplete(DataGridViewBindingCompleteEventArgs e)
        {
            base.OnDataBindingComplete(e);
            // Runs after the base handler so the rows that were just bound are measured; with the
            // mode None, row heights are left alone.
            if (AutoSizeRowsMode != DataGridViewAutoSizeRowsMode.None) { AutoResizeRows(AutoSizeRowsMode); }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public DataGridViewMouseOverCellStyle MouseOverCellStyle { get; set; } = new DataGridViewMouseOverCellStyle();

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public DataGridViewSortOption SortOption { get; set; } = new DataGridViewSortOption();

        public Color BorderColor { get; set; } = SystemColors.ControlDark;

        /// <summary>ちらつき防止 (public so designers can set it)</summary>
        public new bool DoubleBuffered
        {
            get => base.DoubleBuffered;
            set => base.DoubleBuffered = value;
        }

        /// <summary>The cell an event names.</summary>
        public DataGridViewCell this[DataGridViewCellEventArgs e] => this[e.ColumnIndex, e.RowIndex];

        /// <summary>Scrolls so that the cell shows.</summary>
        public void ScrollAt(int col, int row)
        {
            // Cells outside the grid are ignored rather than indexed, which would throw.
            if (ContainsCell(col, row).Not()) { return; }
            // Frozen or hidden rows and columns are skipped, because the grid does not accept them
            // as the first scrolling row or column.
            if (Rows[row].Frozen.Not() && Rows[row].Visible) { FirstDisplayedScrollingRowIndex = row; }
            if (Columns[col].Frozen.Not() && Columns[col].Visible) { FirstDisplayedScrollingColumnIndex = col; }
        }

        /// <summary>The cell of the column in the row.</summary>
        public DataGridViewCell this[DataGridViewColumn col, int row] => this[col.Index, row];

        /// <summary>Fits the column widths to the contents after the grid has drawn (on the UI thread).</summary>
        public void AutoResizeColumnsAsync(DataGridViewAutoSizeColumnsMode mode)
        {
            // BeginInvoke queues the resize behind messages already waiting, such as painting.
            // Without a handle BeginInvoke cannot be used, so the columns are sized at once.
            if (IsHandleCreated) { BeginInvoke(new System.Action(() => AutoResizeColumns(mode))); }
            else { AutoResizeColumns(mode); }
        }

        /// <summary>
        /// Key is the top-left cell (column, row) of a merged block; value is how many columns
        /// (Width) and rows (Height) it covers.
        /// </summary>
        readonly Dictionary<Point, Size> _Spans = new Dictionary<Point, Size>();

        /// <summary>Draws the cell (col, row) over width x height cells.</summary>
        public void SetSpan(int col, int row, int width, int height)
        {
            // Sizes below 1 are raised to 1, so (0, 0) covers just the cell itself. Calling again
            // with the same origin replaces the earlier span.
            _Spans[new Point(col, row)] = new Size(Math.Max(width, 1), Math.Max(height, 1));
            Invalidate();
        }

        /// <summary>
        /// Scans every span and returns the first one whose block contains the cell. For example,
        /// origin (2, 3) with size 2 x 2 covers columns 2 to 3 and rows 3 to 4: (3, 4) finds it,
        /// while (4, 3) gets null.
        /// </summary>
        KeyValuePair<Point, Size>? SpanOf(int col, int row)
        {
            foreach (var s in _Spans)
            {
                if (col >= s.Key.X && col < s.Key.X + s.Value.Width && row >= s.Key.Y && row < s.Key.Y + s.Value.Height) { return s; }
            }
            return null;
        }

        /// <summary>Runs the drawing with print colours (white, black text, no selection shown), then restores them.</summary>
        public void RefreshForPrint(System.Action draw)
        {
            var back = DefaultCellStyle.BackColor;
            var selBack = DefaultCellStyle.SelectionBackColor;
            var selFore = DefaultCellStyle.SelectionForeColor;
            var hide = HideSelection;
            // The finally block restores the saved colours and HideSelection even if draw throws.
            try
            {
                DefaultCellStyle.SelectionBackColor = DefaultCellStyle.BackColor;
                DefaultCellStyle.SelectionForeColor = DefaultCellStyle.ForeColor;
                HideSelection = true;
                // Repaints right away so that draw captures the grid with the selection hidden.
                Refresh();
                draw();
            }
            finally
            {
                DefaultCellStyle.BackColor = back;
                DefaultCellStyle.SelectionBackColor = selBack;
                DefaultCellStyle.SelectionForeColor = selFore;
                HideSelection = hide;
                Refresh();
            }
        }

        /// <summary>Fits the grid's height to its rows.</summary>
        public void ResizeAutoHeight() => Height = CalcAutoHeight();

        /// <summary>As ResizeAutoHeight, at most maxHeight high.</summary>
        public void ResizeAutoHeight(int maxHeight) => Height = Math.Min(CalcAutoHeight(), maxHeight);

        /// <summary>The height that shows every row and the header without scrolling.</summary>
        public int CalcAutoHeight()
        {
            // Worked example: a header of 23 plus five visible rows of 22 gives 133; a border adds
            // 2 for 135; with no horizontal scroll bar the final +1 makes 136.
            var h = (ColumnHeadersVisible ? ColumnHeadersHeight : 0) + Rows.GetRowsHeight(DataGridViewElementStates.Visible);
            if (BorderStyle != BorderStyle.None) { h += 2; }
            // A horizontal scroll bar is assumed when the visible columns together are wider than
            // the client area; the row header width is not part of that sum.
            var hscroll = Columns.GetColumnsWidth(DataGridViewElementStates.Visible) > ClientSize.Width;
            return h + (hscroll ? SystemInformation.HorizontalScrollBarHeight : 0) + 1;
        }

        /// <summary>右クリックでコピーのメニューを出す</summary>
        public bool UseEditMenu
        {
            get => _EditMenu != null;
            set
            {
                // Setting the same value again does nothing, so no second menu is created.
                if (value == UseEditMenu) { return; }
                if (value.Not())
                {
                    _EditMenu.Dispose();
                    _EditMenu = null;
                    return;
                }
                _EditMenu = new ContextMenuStrip();
                // The copied content comes from the grid's current selection; the null check skips
                // the clipboard when the grid returns nothing.
                _EditMenu.Items.Add("Copy", null, (s, e) =>
                {
                    var data = GetClipboardContent();
                    if (data != null) { Clipboard.SetDataObject(data); }
                });
                ContextMenuStrip = _EditMenu;
            }
        }

        /// <summary>Tab と矢印で読み取り専用のセルを飛ばす</summary>
        public bool ReadOnlyCellSkip { get; set; }

        /// <summary>フォーカスがないときは選択を見せない</summary>
        public bool HideSelection { get; set; }

        /// <summary>
        /// True only for a real data cell; header indexes (-1) and anything past the last row or
        /// column give false.
        /// </summary>
        public bool ContainsCell(int col, int row) => col >= 0 && row >= 0 && col < ColumnCount && row < RowCount;

        public bool ContainsCell(DataGridViewCell cell) => cell != null && ContainsCell(cell.ColumnIndex, cell.RowIndex);

        /// <summary>列幅を中身に合わせ、最後の列で残りを埋めます</summary>
        public void ResizeAutoWidth()
        {
            // Columns are first fitted to all their cells. The last visible column then takes up
            // whatever width is left. For example, with a client width of 500, columns totalling
            // 300 and row headers of 41, rest is 500 - 341 - 2 = 157, which is added to the last
            // column. A negative rest leaves the widths as they are.
            AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
            var last = Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.None);
            if (last == null) { return; }
            var used = Columns.GetColumnsWidth(DataGridViewElementStates.Visible) + (RowHeadersVisible ? RowHeadersWidth : 0);
            var rest = ClientSize.Width - used - 2;
            if (rest > 0) { last.Width += rest; }
        }

        /// <summary>Sorts by the column the grid is sorted by (or the first), keeping its direction.</summary>
        public void Sort()
        {
            // With no sorted column, the first column is used; an empty grid is not sorted.
            var col = SortedColumn ?? (Columns.Count > 0 ? Columns[0] : null);
            if (col == null) { return; }
            // A grid that was never sorted (SortOrder None) is sorted ascending.
            Sort(col, SortOrder == SortOrder.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending);
        }

        protected override void OnSortCompare(DataGridViewSortCompareEventArgs e)
        {
            // Only comparisons involving at least one empty value (null, or text of length 0) are
            // settled here; all others go to the base comparison.
            if (SortOption.ValueEmptyIsLast)
            {
                var empty1 = e.CellValue1 == null || e.CellValue1.ToString().Length == 0;
                var empty2 = e.CellValue2 == null || e.CellValue2.ToString().Length == 0;
                if (empty1 || empty2)
                {
                    // The sign follows SortOrder so that empty values stay last in both
                    // directions. In ascending order, an empty value1 against "a" gives 1 (the
                    // empty value goes after), and two empty values give 0.
                    var sign = SortOrder == SortOrder.Descending ? -1 : 1;
                    e.SortResult = empty1 == empty2 ? 0 : (empty1 ? 1 : -1) * sign;
                    e.Handled = true;
                    return;
                }
            }
            base.OnSortCompare(e);
        }

        protected override void OnCellMouseEnter(DataGridViewCellEventArgs e)
        {
            base.OnCellMouseEnter(e);
            SetMouseCell(new Point(e.ColumnIndex, e.RowIndex));
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            SetMouseCell(new Point(-1, -1));
        }

        void SetMouseCell(Point p)
        {
            // With hover colouring off, nothing is tracked; when the cell has not changed, nothing
            // is repainted.
            if (MouseOverCellStyle.Target == DataGridViewMouseOverCellStyleTarget.None || p == _MouseCell) { return; }
            var old = _MouseCell;
            _MouseCell = p;
            // Both the old and the new position are invalidated, so the old cell loses its hover
            // colours while the new one gains them.
            InvalidateFor(old);
            InvalidateFor(p);
        }

        void InvalidateFor(Point p)
        {
            // Column-header positions (row -1) and rows past the end are not repainted.
            if (p.Y < 0 || p.Y >= RowCount) { return; }
            // The Row target and the row header (column -1) repaint the whole row; other targets
            // repaint only the one cell.
            if (MouseOverCellStyle.Target == DataGridViewMouseOverCellStyleTarget.Row || p.X < 0) { InvalidateRow(p.Y); }
            else if (p.X < ColumnCount) { InvalidateCell(p.X, p.Y); }
        }

        bool IsMouseOver(int col, int row)
        {
            var t = MouseOverCellStyle.Target;
            // Only cells in the row under the mouse can be highlighted; header cells (row -1)
            // never are.
            if (t == DataGridViewMouseOverCellStyleTarget.None || row < 0 || row != _MouseCell.Y) { return false; }
            if (MouseOverCellStyle.RowFrozenIgnore && Rows[row].Frozen) { return false; }
            // The frozen-column check is skipped for the row header (column -1), which has no
            // column to look up.
            if (col >= 0 && MouseOverCellStyle.ColumnFrozenIgnore && Columns[col].Frozen) { return false; }
            // Row and All colour every cell in that row; the other targets colour only the cell in
            // the mouse's column. For example, with the mouse at (2, 5) and target Cell, (2, 5) is
            // coloured and (3, 5) is not; with target Row, both are.
            return t == DataGridViewMouseOverCellStyleTarget.Row || t == DataGridViewMouseOverCellStyleTarget.All || col == _MouseCell.X;
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            if (IsMouseOver(e.ColumnIndex, e.RowIndex).Not()) { return; }
            var s = MouseOverCellStyle;
            // Each hover colour left Empty keeps the colour the formatting already produced; only
            // the set colours replace it.
            if (s.BackColor.IsEmpty.Not()) { e.CellStyle.BackColor = s.BackColor; }
            if (s.ForeColor.IsEmpty.Not()) { e.CellStyle.ForeColor = s.ForeColor; }
            if (s.SelectionBackColor.IsEmpty.Not()) { e.CellStyle.SelectionBackColor = s.SelectionBackColor; }
            if (s.SelectionForeColor.IsEmpty.Not()) { e.CellStyle.SelectionForeColor = s.SelectionForeColor; }
        }

        protected override void OnCellPainting(DataGridViewCellPaintingEventArgs e)
        {
            // Spans apply only to data cells; header cells always paint in the usual way.
            var span = e.RowIndex >= 0 && e.ColumnIndex >= 0 ? SpanOf(e.ColumnIndex, e.RowIndex) : null;
            if (span.HasValue)
            {
                var origin = span.Value.Key;
                var r = GetCellDisplayRectangle(origin.X, origin.Y, false);
                // The origin cell's rectangle is widened by each following column and heightened
                // by each following row, stopping at the grid's edge. For example, a 3 x 2 span
                // over 60-pixel columns and 22-pixel rows gives a block 180 x 44.
                for (int c = 1; c < span.Value.Value.Width && origin.X + c < ColumnCount; c++) { r.Width += Columns[origin.X + c].Width; }
                for (int w = 1; w < span.Value.Value.Height && origin.Y + w < RowCount; w++) { r.Height += Rows[origin.Y + w].Height; }
                if (r.Width > 0 && r.Height > 0)
                {
                    var cell = this[origin.X, origin.Y];
                    var style = cell.InheritedStyle;
                    using (var b = new SolidBrush(style.BackColor)) { e.Graphics.FillRectangle(b, r); }
                    // The rectangle starts one pixel up and to the left so it lies on the grid
                    // lines around the block and replaces those of the covered cells.
                    using (var p = new Pen(GridColor)) { e.Graphics.DrawRectangle(p, r.X - 1, r.Y - 1, r.Width, r.Height); }
                    TextRenderer.DrawText(e.Graphics, cell.FormattedValue?.ToString() ?? "", style.Font ?? Font, r, style.ForeColor,
                        LinerPanel.Flags((ContentAlignment)(int)style.Alignment));
                }
                // Every cell inside a span is marked handled, so covered cells never paint their
                // own content; each of them redraws the whole block from the origin cell.
                e.Handled = true;
                return;
            }
            // While the grid lacks focus, data cells paint their selection in their normal
            // colours, so the selection cannot be seen.
            if (HideSelection && Focused.Not() && e.RowIndex >= 0)
            {
                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor;
                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor;
            }
            base.OnCellPainting(e);
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            // Only Tab, with or without Shift, is taken over; the key code is masked so Shift
            // still counts as Tab. When no editable cell is found in that direction, the key goes
            // on to the default handling.
            if (ReadOnlyCellSkip && (keyData & Keys.KeyCode) == Keys.Tab && CurrentCell != null)
            {
                var back = (keyData & Keys.Shift) == Keys.Shift;
                var next = NextEditableCell(CurrentCell, back);
                if (next != null)
                {
                    CurrentCell = next;
                    return true;
                }
            }
            return base.ProcessDialogKey(keyData);
        }

        DataGridViewCell NextEditableCell(DataGridViewCell from, bool back)
        {
            // Lists the visible, editable cells row by row and, within a row, in cell-collection
            // order. For example, with editable cells (0,0), (2,0) and (1,1), Tab from (2,0) moves
            // to (1,1).
            var cells = Rows.Cast<DataGridViewRow>().SelectMany(r => r.Cells.Cast<DataGridViewCell>())
                .Where(c => c.Visible && c.ReadOnly.Not()).ToList();
            // A read-only starting cell is not in the list and gives -1: moving forward then lands
            // on the first editable cell, while moving back yields null.
            var index = cells.IndexOf(from);
            if (cells.Count == 0) { return null; }
            index = back ? index - 1 : index + 1;
            return index >= 0 && index < cells.Count ? cells[index] : null;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (BorderStyle == BorderStyle.None || BorderColor.IsEmpty) { return; }
            using (var pen = new Pen(BorderColor))
            {
                // Drawn after the base painting so the border lies on top. Width - 1 and Height -
                // 1 are needed because the pen covers the right and bottom pixel, so the full size
                // would fall outside the control.
                e.Graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
            }
        }
    }

    /// <summary>チェックボックス列 (見出しの右クリックで全選択・全解除)</summary>
    public class DataGridViewCheckBoxExColumn : DataGridViewCheckBoxColumn
    {
        public DataGridViewCheckBoxExColumn()
        {
            // Each row's cell in this column is cloned from this template.
            CellTemplate = new DataGridViewCheckBoxExCell();
        }

        /// <summary>見出しの右クリックで全選択・全解除のメニューを出す</summary>
        public bool AllSelectMenuUse { get; set; }

        /// <summary>見出しの文字</summary>
        public string Text
        {
            get => HeaderText;
            set => HeaderText = value;
        }

        /// <summary>Checks (or unchecks) the box in every row.</summary>
        public void SetAll(bool value)
        {
            // A column not yet added to a grid has no rows to change.
            if (DataGridView == null) { return; }
            foreach (DataGridViewRow row in DataGridView.Rows)
            {
                // The new-row placeholder at the bottom is left unchanged.
                if (row.IsNewRow) { continue; }
                row.Cells[Index].Value = value;
            }
        }
    }

    public class DataGridViewCheckBoxExCell : DataGridViewCheckBoxCell
    {
    }

    /// <summary>チェックボックスのセル</summary>
    public class DataGridViewCheckBoxCellEx : DataGridViewCheckBoxCell
    {
        /// <summary>The check state (def when the value is not a bool).</summary>
        public bool GetValue(bool def) => Value is bool b ? b : (Value is CheckState s ? s == CheckState.Checked : def);
    }

    /// <summary>数値の列 (右寄せ)</summary>
    public class DataGridViewNumericColumn : DataGridViewTextBoxColumn
    {
        public DataGridViewNumericColumn()
        {
            CellTemplate = new DataGridViewNumericCell();
            // Numbers are aligned to the right in every cell of the column unless a cell's own
            // style overrides it.
            DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
        }
    }

    /// <summary>数値のセル: an entered value is kept inside its range.</summary>
    public class DataGridViewNumericCell : DataGridViewTextBoxCell
    {
        /// <summary>
        /// Null means no bound on that side; the bounds are set only through SetRange.
        /// </summary>
        decimal? _Min;
        decimal? _Max;

        public void SetRange<T>(Range<T> range) where T : struct, IComparable<T>
        {
            // Min and Max go through Convert.ToDecimal, so T must be a numeric type that converts
            // to decimal.
            _Min = Convert.ToDecimal(range.Min);
            _Max = Convert.ToDecimal(range.Max);
        }

        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, System.ComponentModel.TypeConverter formattedValueTypeConverter, System.ComponentModel.TypeConverter valueTypeConverter)
        {
            // Text that reads as a number is clamped: with a range of 0 to 100, "150" becomes 100
            // and "-5" becomes 0. Other text goes to the base parsing.
            var text = formattedValue?.ToString() ?? "";
            if (text.TryToDecimal(out var d))
            {
                if (_Min.HasValue && d < _Min.Value) { d = _Min.Value; }
                if (_Max.HasValue && d > _Max.Value) { d = _Max.Value; }
                // A string-typed (or untyped) cell stores the clamped number as invariant-culture
                // text, such as "100"; any other value type gets it through Convert.ChangeType, so
                // an int cell holds 100.
                return ValueType == typeof(string) || ValueType == null ? (object)d.ToString(System.Globalization.CultureInfo.InvariantCulture) : Convert.ChangeType(d, ValueType);
            }
            return base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
        }

        public override object Clone()
        {
            // The grid builds each row's cell by cloning, so the range is copied here; otherwise
            // only the template would keep it.
            var c = (DataGridViewNumericCell)base.Clone();
            c._Min = _Min;
            c._Max = _Max;
            return c;
        }
    }

    public static class DataGridViewMixIn
    {
        /// <summary>One row per item from row offset on (rows before it stay); fill writes each row.</summary>
        public static void RefreshRows<T>(this DataGridView dgv, IEnumerable<T> items, int offset, System.Action<DataGridViewRow, T> fill)
        {
            var list = items.ToList();
            // Setting RowCount adds or removes rows at the end, so rows before offset stay and any
            // beyond the items go. For example, offset 2 with three items gives five rows, and
            // fill writes rows 2, 3 and 4.
            dgv.RowCount = offset + list.Count;
            for (int i = 0; i < list.Count; i++) { fill(dgv.Rows[offset + i], list[i]); }
        }

        public static void RefreshRows<T>(this DataGridView dgv, IEnumerable<T> items, System.Action<DataGridViewRow, T> fill) => dgv.RefreshRows(items, 0, fill);

        /// <summary>foreach over every cell, row by row.</summary>
        public static IEnumerator<DataGridViewCell> GetEnumerator(this DataGridView dgv)
            => dgv.Rows.Cast<DataGridViewRow>().SelectMany(r => r.Cells.Cast<DataGridViewCell>()).GetEnumerator();

        /// <summary>
        /// Each ToList overload copies the non-generic collection into a typed list, which LINQ and
        /// indexing can then use.
        /// </summary>
        public static List<DataGridViewRow> ToList(this DataGridViewRowCollection rows) => rows.Cast<DataGridViewRow>().ToList();

        public static List<DataGridViewColumn> ToList(this DataGridViewColumnCollection cols) => cols.Cast<DataGridViewColumn>().ToList();

        public static List<DataGridViewCell> ToList(this DataGridViewSelectedCellCollection cells) => cells.Cast<DataGridViewCell>().ToList();

        public static List<DataGridViewCell> ToList(this DataGridViewCellCollection cells) => cells.Cast<DataGridViewCell>().ToList();

        public static List<DataGridViewRow> ToList(this DataGridViewSelectedRowCollection rows) => rows.Cast<DataGridViewRow>().ToList();
    }

    public static class DataGridViewRowMixIn
    {
        /// <summary>The row's cell in the column.</summary>
        public static DataGridViewCell Cell(this DataGridViewRow row, DataGridViewColumn col) => row.Cells[col.Index];

        /// <summary>
        /// Overloads of Cell take an index or a column name in place of a column object.
        /// </summary>
        public static DataGridViewCell Cell(this DataGridViewRow row, int col) => row.Cells[col];

        public static DataGridViewCell Cell(this DataGridViewRow row, string colName) => row.Cells[colName];
    }

    public static class DataGridViewCellMixIn
    {
        /// <summary>
        /// The As... helpers are plain casts and throw InvalidCastException when the cell or column
        /// is of another type.
        /// </summary>
        public static DataGridViewTextBoxCell AsText(this DataGridViewCell cell) => (DataGridViewTextBoxCell)cell;

        public static DataGridViewNumericCell AsNumeric(this DataGridViewCell cell) => (DataGridViewNumericCell)cell;

        public static DataGridViewCheckBoxCell AsCheck(this DataGridViewCell cell) => (DataGridViewCheckBoxCell)cell;

        /// <summary>
        /// Method form of the ReadOnly setter.
        /// </summary>
        public static void SetReadOnly(this DataGridViewCell cell, bool readOnly) => cell.ReadOnly = readOnly;

        /// <summary>
        /// Joins the cell with the width x height cells right of and below it (a DataGridViewEx
        /// draws them as one cell with the text aligned so).
        /// </summary>
        public static void SetSpan(this DataGridViewCell cell, int width, int height, ContentAlignment align = ContentAlignment.MiddleCenter)
        {
            // The alignment is always set on the cell's style. The span is recorded only when the
            // cell belongs to a DataGridViewEx; in any other grid just the alignment changes.
            cell.Style.Alignment = (DataGridViewContentAlignment)(int)align;
            (cell.DataGridView as DataGridViewEx)?.SetSpan(cell.ColumnIndex, cell.RowIndex, width, height);
        }

        /// <summary>The selected item (unwrapped), or default.</summary>
        public static T SelectedItem<T>(this DataGridViewComboBoxCell cell)
        {
            // For an item wrapped in Nameable<T>, the cell holds the item's Name, and the matching
            // item's Value is returned. With no match, the cell value itself is returned when it
            // is a T, otherwise default.
            foreach (var item in cell.Items)
            {
                if (item is Nameable<T> n && Equals(n.Name, cell.Value)) { return n.Value; }
            }
            return cell.Value is T t ? t : default;
        }

        /// <summary>Selects the item equal to value.</summary>
        public static void SelectItem<T>(this DataGridViewComboBoxCell cell, T value)
        {
            // The reverse of SelectedItem: the cell is given the Name of the wrapped item whose
            // Value equals value. With no match, value is stored as it is.
            foreach (var item in cell.Items)
            {
                if (item is Nameable<T> n && Equals(n.Value, value))
                {
                    cell.Value = n.Name;
                    return;
                }
            }
            cell.Value = value;
        }

        /// <summary>Fills the list; each item shows as name(item).</summary>
        public static void Set<T>(this DataGridViewComboBoxCell.ObjectCollection items, IEnumerable<T> values, System.Func<T, string> name)
        {
            // The list is cleared first, and only the names are stored, so the values themselves
            // cannot be read back from the items.
            items.Clear();
            items.AddRange(values.Select(x => (object)name(x)).ToArray());
        }

        /// <summary>The column's cell in the row.</summary>
        public static DataGridViewCell Cell(this DataGridViewColumn col, int row) => col.DataGridView.Rows[row].Cells[col.Index];

        /// <summary>
        /// Same as the row-number overload, but indexed from a row object.
        /// </summary>
        public static DataGridViewCell Cell(this DataGridViewColumn col, DataGridViewRow row) => row.Cells[col.Index];

        /// <summary>The cell's value as T (def when it is empty or not convertible).</summary>
        public static T GetValue<T>(this DataGridViewCell cell, T def = default)
        {
            var value = cell.Value;
            // A value that already is a T is returned unchanged.
            if (value is T t) { return t; }
            // Null and DBNull count as empty and give def.
            if (value == null || value is DBNull) { return def; }
            // Conversion uses the invariant culture: "12" to int gives 12, while "abc" fails and
            // gives def.
            try { return (T)Convert.ChangeType(value, typeof(T), System.Globalization.CultureInfo.InvariantCulture); }
            catch (Exception) { return def; }
        }
        public static DataGridViewComboBoxCell AsCombo(this DataGridViewCell cell) => (DataGridViewComboBoxCell)cell;

        /// <summary>
        /// Casts the cell's owning column, not the cell itself.
        /// </summary>
        public static DataGridViewCheckBoxExColumn AsCheckEx(this DataGridViewCell cell) => (DataGridViewCheckBoxExColumn)cell.OwningColumn;

        /// <summary>Selects the combo item equal to value (the value itself when no item is).</summary>
    }

    public static class DataGridViewCellStyleMixIn
    {
        /// <summary>背景色 (選択時も同じ) and a text colour that reads on it.</summary>
        public static void SetColors(this DataGridViewCellStyle style, Color back) => style.SetColors(back, back.BackToFore());

        public static void SetColors(this DataGridViewCellStyle style, Color back, Color fore)
        {
            // The same colours are used whether the cell is selected or not, so selecting it
            // changes nothing visible.
            style.SetBackColors(back);
            style.SetForeColors(fore);
        }

        /// <summary>背景色 (選択時も同じ)</summary>
        public static void SetBackColors(this DataGridViewCellStyle style, Color color)
        {
            // The selection colour equals the normal colour, so selecting the cell does not change
            // its background.
            style.BackColor = color;
            style.SelectionBackColor = color;
        }

        /// <summary>文字色 (選択時も同じ)</summary>
        public static void SetForeColors(this DataGridViewCellStyle style, Color color)
        {
            // The selection colour equals the normal colour, so selecting the cell does not change
            // its text colour.
            style.ForeColor = color;
            style.SelectionForeColor = color;
        }
    }

    public static class DataGridViewBandMixIn
    {
        /// <summary>
        /// Returns def when the Tag is null or of another type.
        /// </summary>
        public static T TagOrDefault<T>(this DataGridViewBand band, T def = default) => band.Tag is T t ? t : def;

        /// <summary>
        /// Same as the band overload, but for a single cell's Tag.
        /// </summary>
        public static T TagOrDefault<T>(this DataGridViewCell cell, T def = default) => cell.Tag is T t ? t : def;

        /// <summary>
        /// Method form of the Visible setter, for use where a method call is needed.
        /// </summary>
        public static void SetVisible(this DataGridViewBand band, bool visible) => band.Visible = visible;
    }
}
