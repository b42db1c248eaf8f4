using Ralvero.VALVARIO.KMLib.ToolConsultings;
using System;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
    /// <summary>
    /// Each consulting items of "items info view".
    /// These are displayed when clicking "Info" button
    /// of the consulting item in "consulting view mode".
    /// </summary>
    internal partial class ItemInfoView : UserControl
    {
        /// <summary>
        /// Reference to sequence member.
        /// </summary>
        ConsultingSeq Seq { get; set; }

        /// <summary>
        /// Reference to the consulting item info.
        /// </summary>
        ToolConsultingItemInfo Item { get; set; }

        /// <summary>
        /// True if load event called.
        /// </summary>
        bool Loaded { get; set; }

        /// <summary>
        /// Default constructor.
        /// </summary>
        public ItemInfoView()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Initialize controls' reference data.
        /// </summary>
        public void Init(ConsultingSeq seq, ToolConsultingItemInfo item)
        {
            Seq = seq;
            Item = item;

            curretInfoView.Init(seq, item);
            proposalInfoView.Init(seq, item, null);
            trialInfoView.Init(seq, item, null);

            Draw();
        }

        /// <summary>
        /// Draw all data to this control.
        /// </summary>
        public void Draw()
        {
            curretInfoView.Draw();
            proposalInfoView.Draw();
            trialInfoView.Draw();

            // Before Load every section keeps its designer visibility, so the Draw from Init shows
            // all three.
            if (Loaded)
            {
                // A maker sees the proposal once consulting starts, others only once it is
                // complete; the trial always waits for the proposal.
                var completedP = Seq.IsMaker ? Seq.Info.Started : Item.Proposal.Completed;
                // pnlInner grows and shrinks with its content, so hiding the proposal and arrow
                // cuts ContentWidth by 1042 (1002 + 40), from 2592 to 1550.
                proposalInfoView.Visible = completedP;
                pnlArrow1.Visible = completedP;

                var completedT = Item.Proposal.Completed;
                trialInfoView.Visible = completedT;
                pnlArrow2.Visible = completedT;
            }
        }

        /// <summary>
        /// Return the width of displayed contents.
        /// </summary>
        public int ContentWidth { get { return pnlInner.Width; } }

        /// <summary>
        /// Load event handler.
        /// </summary>
        private void ItemInfoView_Load(object sender, EventArgs e)
        {
            // Set before Draw so stage visibility is applied.
            Loaded = true;
            Draw();
        }

        public void WriteExcel(OfficeOpenXml.ExcelWorksheet sheet, ref int offsetRow)
        {
            int columnOffset = 0;
    
            // Visible also reads false while this control is not displayed; only shown sections
            // are written, one extra column apart.
            if (curretInfoView.Visible)
            {
                curretInfoView.WriteExcel(sheet, ref offsetRow, ref columnOffset);
                columnOffset++;
            }
            if (proposalInfoView.Visible)
            {
                proposalInfoView.WriteExcel(sheet, ref offsetRow, ref columnOffset);
                columnOffset++;
            }
            if (trialInfoView.Visible)
            {
                trialInfoView.WriteExcel(sheet, ref offsetRow, ref columnOffset);
            }

            // The next item starts 8 rows below where the sections left off, e.g. row 3 becomes
            // 11.
            offsetRow = offsetRow + 8;
        }
    }
}
