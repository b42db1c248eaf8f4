/*
 * Provides a small dialog that shows a part's name and current stock and asks how many to store or
 * retrieve. Init sets the title for the direction and resets the count to 1. The caller reads
 * Count after the dialog closes.
 */
using System.Drawing;
using System.Windows.Forms;
using GalleVio.AzureDb;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.ManageSpareParts.Forms
{
    /// <summary>入庫・出庫: how many of a part are stored or retrieved.</summary>
    public class StoringOrRetrievingForm : KmDialogBase
    {
        private readonly Label lblParts = new Label() { Dock = DockStyle.Top, Height = 28 };
        private readonly Label lblStock = new Label() { Dock = DockStyle.Top, Height = 28 };
        private readonly Label lblCount = new Label() { Dock = DockStyle.Left, Width = 120, TextAlign = ContentAlignment.MiddleLeft };
        /// <summary>
        /// The range runs from 0 to 99999, so Count is never negative.
        /// </summary>
        private readonly NumericUpDown numCount = new NumericUpDown() { Dock = DockStyle.Left, Width = 120, Minimum = 0, Maximum = 99999 };

        public StoringOrRetrievingForm()
        {
            var pnlCount = new Panel() { Dock = DockStyle.Top, Height = 30 };
            // Docked controls added later are placed first. This puts lblCount to the left of
            // numCount and stacks lblParts, lblStock and the count panel from the top down.
            pnlCount.Controls.Add(numCount);
            pnlCount.Controls.Add(lblCount);
            pnlMain.Controls.Add(pnlCount);
            pnlMain.Controls.Add(lblStock);
            pnlMain.Controls.Add(lblParts);
            lblCount.Text = ResStr(3);
            AddButtons();
            Size = new Size(380, 200);
            Gui.Init(this);
        }

        public void Init(ExpendablePartsInfo info, bool isStoring)
        {
            // Resource 1 is the title for storing and resource 2 for retrieving.
            Text = isStoring ? ResStr(1) : ResStr(2);
            lblParts.Text = info.PartsName;
            // Resource 4 is formatted with the part's stock at the moment the dialog opens.
            lblStock.Text = ResStr(4).FormatStr(info.Stock);
            // Each opening starts from 1, not from the previous count.
            numCount.Value = 1;
        }

        /// <summary>入庫・出庫する数</summary>
        public int Count => (int)numCount.TypedValue();

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(StoringOrRetrievingForm), no);
    }
}
