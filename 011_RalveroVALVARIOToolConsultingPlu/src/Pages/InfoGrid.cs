/*
 * Sets up a KmDataGridView as a read-only display grid with no headers and no scrolling. Init
 * fixes the font, row height and colors, and turns off all user editing and resizing.
 * InitHeaderColumn hands a column's default cell style to InitHeaderCellStyle, which gives it a
 * smaller centered font and the shared background color.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
    /// <summary>
    /// Inner grid to display large data.
    /// (The data in "Item info view" of Tool Consulting)
    /// </summary>
    class InfoGrid : KmDataGridView
    {
        /// <summary>
        /// Default height of every rows.
        /// </summary>
        public int DefaultRowHeight { get { return 25; } }

        // ------ Initializers ------

        /// <summary>
        /// Setup appearance.
        /// </summary>
        public void Init(Color backColor)
        {
            Font = Font.CreateSizeChangedFont(11);
            // Row height comes from DefaultRowHeight (25), so callers that read that property get
            // the real row height.
            RowTemplate.Height = DefaultRowHeight;
            BorderStyle = BorderStyle.None;
            CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal;
            BackgroundColor = backColor;
            // Cells get the same color passed for the grid background, so filled and empty areas
            // look the same.
            DefaultCellStyle.SetColors(backColor);
            GridColor = Gui.LittleLightBackColor;
            ReadOnly = true;
            VisualStyle = DataGridViewVisualStyle.Office2007;
            AllowDrop = false;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToOrderColumns = false;
            AllowUserToResizeColumns = false;
            AllowUserToResizeRows = false;
            ColumnHeadersVisible = false;
            RowHeadersVisible = false;
            ShowCellErrors = false;
            ShowEditingIcon = false;
            ShowRowErrors = false;
            // With no scroll bars the grid cannot scroll on its own, so rows past its height
            // cannot be reached inside it.
            ScrollBars = ScrollBars.None;
        }

        /// <summary>
        /// Setup columns' appearance.
        /// </summary>
        public void InitHeaderColumn(DataGridViewColumn col)
        {
            InitHeaderCellStyle(col.DefaultCellStyle);
        }

        /// <summary>
        /// Setup cells' style.
        /// </summary>
        public void InitHeaderCellStyle(DataGridViewCellStyle style)
        {
            // Header cells use the fixed font name at 9 points, not the grid's 11-point font.
            style.Font = new Font(ControlMixIn.ForcedFontName, 9);
            style.SetColors(Gui.BackColor);
            style.Alignment = DataGridViewContentAlignment.MiddleCenter;
        }
    }
}
