/*
 * Builds a printable crane inspection result page out of two borderless grids. The constructor
 * fills the header grid (dgvHead) with the inspection title, equipment data, judge legend and
 * inspector. It then fills the body grid (dgvBody) with one caption row plus one row per
 * inspection criterion, each joined with its recorded result by Id. The Load handler then fixes
 * every column's pixel width from its FillWeight. While filling, each text cell gets a font shrunk
 * until the text fits the cell.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using GalleVio.CraneInspections;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
    /// <summary>
    /// クレーン定期自主検査結果のレイアウトフォーム
    /// </summary>
    internal partial class CraneInspactionPdfLayoutForm : DrawingForm
    {
        #region プロパティ

        /// <summary>
        /// 一連のクレーン定期自主検査結果
        /// </summary>
        internal CraneInspectionPdfSeq Seq { get; set; }

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CraneInspactionPdfLayoutForm(CraneInspectionPdfSeq seq)
        {
            this.InitializeComponent();
            this.ChangeFont();
            // Seq must be assigned before the two draw calls, since both read this.Seq.Insp;
            // ChangeFont runs first because both derive their grid font from this.Font.
            this.Seq = seq;

            this.DrawHeader();
            this.DrawBody();
        }

        #endregion

        #region メソッド
        /// <summary>
        /// フォントサイズ
        /// </summary>
        private float FontSize => ResString.Language == "JP" ? 4.5f : 3.5f;

        /// <summary>
        /// ヘッダーを描画します
        /// </summary>
        private void DrawHeader()
        {
            DataGridViewEx dgv = this.dgvHead;

            dgv.Rows.Clear();
            dgv.AllowUserToAddRows = false;
            dgv.RowTemplate.MinimumHeight = 2;
            dgv.RowTemplate.Height = 10;
            dgv.Font = this.Font.CreateSizeChangedFont(this.FontSize);
            dgv.RowCount = 4;

            // The indexer is [column, row]. Read as column count then row count, the spans fit the
            // 4 rows: the title covers columns 0–2 of row 0, values in columns 0–2 cover rows 2–3
            // under their labels, and column 3 holds the legend over all four rows.
            dgv[0, 0].SetSpan(3, 1, ContentAlignment.MiddleLeft);
            dgv[0, 2].SetSpan(1, 2, ContentAlignment.MiddleLeft);
            dgv[1, 2].SetSpan(1, 2, ContentAlignment.MiddleLeft);
            dgv[2, 2].SetSpan(1, 2, ContentAlignment.MiddleLeft);
            dgv[3, 0].SetSpan(1, 4, ContentAlignment.TopLeft);
            dgv[4, 1].SetSpan(1, 3, ContentAlignment.MiddleLeft);
            dgv[5, 1].SetSpan(1, 3, ContentAlignment.MiddleLeft);
            dgv[6, 1].SetSpan(1, 3, ContentAlignment.MiddleCenter);

            dgv[0, 0].Value = ResStr(1).FormatStr(this.Seq.Insp.InspectionDate.ToYYYY(), this.Seq.Insp.InspectionDate.ToMM());
            dgv[0, 0].Style.Font = dgv.Font.CreateBoldChangedFont(true);
            dgv[0, 1].Value = ResStr(2);
            dgv[0, 2].Value = this.Seq.Insp.EquipmentName;
            dgv[1, 1].Value = ResStr(3);
            dgv[1, 2].Value = this.Seq.RatedLoad;
            dgv[2, 1].Value = ResStr(4);
            dgv[2, 2].Value = this.Seq.Insp.Building;
            DataGridViewCell cell = dgv[3, 0];
            // Legend lines: the indented third line lists the mark and name of judges A, B and C;
            // the indented fifth line pairs judge A with resource strings 12–14. Parts within a
            // line are joined by two spaces.
            List<string> list = new List<string>()
            {
                ResStr(5),
                ResStr(6),
                "    " + ((new []
                {
                    ResStr(7).FormatStr(CraneInspectionJudgeMixin.Mark(CraneInspectionJudge.A), CraneInspectionJudgeMixin.Name(CraneInspectionJudge.A)),
                    ResStr(8).FormatStr(CraneInspectionJudgeMixin.Mark(CraneInspectionJudge.B), CraneInspectionJudgeMixin.Name(CraneInspectionJudge.B)),
                    ResStr(9).FormatStr(CraneInspectionJudgeMixin.Mark(CraneInspectionJudge.C), CraneInspectionJudgeMixin.Name(CraneInspectionJudge.C))}
                    ).JoinStr("  ")),
                ResStr(10),
                "    " + ((new []
                {
                    ResStr(11).FormatStr(CraneInspectionJudgeMixin.Mark(CraneInspectionJudge.A), CraneInspectionJudgeMixin.Name(CraneInspectionJudge.A)),
                    ResStr(12),
                    ResStr(13),
                    ResStr(14)
                }).JoinStr("  "))};
            // Lines are joined with "\n" so the single spanned legend cell shows them stacked from
            // its top-left corner.
            cell.Value = list.JoinStr("\n");
            dgv[4, 0].Value = ResStr(15);
            // An unset inspection date leaves the cell blank.
            dgv[5, 0].Value = DateToStr(this.Seq.Insp.InspectionDate);
            dgv[4, 1].Value = ResStr(16);
            dgv[5, 1].Value = this.Seq.Insp.Inspector;
            dgv[6, 0].Value = ResStr(17);
            dgv[6, 0].Style.Alignment = DataGridViewContentAlignment.MiddleCenter;

            dgv.ResizeAutoHeight();
        }

        /// <summary>
        /// ボディを描画します
        /// </summary>
        private void DrawBody()
        {
            DataGridViewEx dgv = this.dgvBody;

            dgv.Rows.Clear();
            dgv.AllowUserToAddRows = false;
            dgv.RowTemplate.MinimumHeight = 2;
            dgv.RowTemplate.Height = 12;
            // RowTemplate is set before RowCount below, because the template only shapes rows
            // added after it changes.
            dgv.RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            dgv.Font = this.Font.CreateSizeChangedFont(this.FontSize);

            // Row 0 holds the column captions, so data rows begin at index 1.
            int offset = 1;

            dgv.RowCount = offset + this.Seq.Insp.Detail.Items.Count;
            dgv.Rows[0].Height = 20;
            dgv[this.clmClass1, 0].Value = ResStr(18);
            // The Class1 caption spans into the Class2 column, so one caption covers both
            // classification columns.
            dgv[this.clmClass1, 0].SetSpan(2, 1, ContentAlignment.MiddleLeft);
            dgv[this.clmSummary, 0].Value = ResStr(19);
            dgv[this.clmJudgeMethod, 0].Value = ResStr(20);
            dgv[this.clmJudge, 0].Value = ResStr(21);
            dgv[this.clmDefect, 0].Value = ResStr(22);
            dgv[this.clmAction, 0].Value = ResStr(23);
            dgv[this.clmPerson, 0].Value = ResStr(24);
            dgv[this.clmScheduledDate, 0].Value = ResStr(25);
            dgv[this.clmCompletedDate, 0].Value = ResStr(26);

            System.Drawing.Font detailFont = this.Font.CreateSizeChangedFont(this.FontSize);

            // 基準一覧。
            var infos = CraneInspectionItemInfo.CreateItems(true);
            // 検査結果ディクショナリ。
            var dict = this.Seq.Insp.Detail.Items.ToDictionary(x => x.Id, x => x);

            // prev holds the previous row's criterion, so Class1 is written only where it changes.
            // For example, three consecutive criteria sharing one Class1 show it on the first row
            // and leave the next two blank.
            CraneInspectionItemInfo prev = new CraneInspectionItemInfo();

            dgv.RefreshRows(infos, offset, (row, info) =>
            {
                // Each cell's font is reset before fitting, because SetTextAndAdjustFont starts
                // from cell.Style.Font. Without the reset, a font shrunk earlier would become the
                // starting size.
                foreach (DataGridViewCell cell in row.Cells.ToList())
                {
                    //　フォントを統一
                    cell.Style.Font = detailFont;
                }

                row.Cell(this.clmJudge).Style.Font = dgv.Font;

                SetTextAndAdjustFont(dgv, row.Cell(this.clmClass1), (info.Class1 != prev.Class1 ) ? info.Class1 : "");
                SetTextAndAdjustFont(dgv, row.Cell(this.clmClass2), info.Class2);
                SetTextAndAdjustFont(dgv, row.Cell(this.clmSummary), info.Summary);
                SetTextAndAdjustFont(dgv, row.Cell(this.clmJudgeMethod), info.JudgeMethod);

                // A criterion with no recorded result gets a fresh CraneInspectionItem, so its
                // result columns show that object's values. Results whose Id matches no criterion
                // are never shown, and the ToDictionary call above throws on duplicate Ids.
                var item = dict.ValueOrDefault(info.Id, new CraneInspectionItem());

                SetTextAndAdjustFont(dgv, row.Cell(this.clmJudge), item.Judge.Mark());
                // Line breaks are flattened so the text is measured and shown as one line.
                SetTextAndAdjustFont(dgv, row.Cell(this.clmDefect), SingleLineText(item.Defect));
                SetTextAndAdjustFont(dgv, row.Cell(this.clmAction), SingleLineText(item.Action));
                SetTextAndAdjustFont(dgv, row.Cell(this.clmPerson), item.Person);
                SetTextAndAdjustFont(dgv, row.Cell(this.clmScheduledDate), DateToStr(item.ScheduledDate));
                SetTextAndAdjustFont(dgv, row.Cell(this.clmCompletedDate), DateToStr(item.CompletedDate));

                prev = info;
            });
        }

        /// <summary>
        /// フォームのロード時、列幅割合に応じて各列の幅を決定します
        /// </summary>
        private void CraneInspactionPdfLayoutForm_Load(object sender, EventArgs e)
        {
            // Widths are fixed in Load for both grids, using each grid's client width at that
            // point.
            this.ForceFillWeight(this.dgvHead);
            this.ForceFillWeight(this.dgvBody);
        }

        private void ForceFillWeight(DataGridViewEx dgv)
        {
            // With no border, one pixel less than the client width is shared out.
            int dispWidth = dgv.ClientSize.Width;

            if (dgv.BorderStyle == BorderStyle.None)
            {
                dispWidth--;
            }

            // 列幅割合 = Fillモードの列の幅。
            List<DataGridViewColumn> columns = dgv.Columns.ToList();

            float total = columns.Select(x => x.FillWeight).Sum();

            // 列幅割合に応じて表示幅を等分する → 各列の表示幅。
            List<int> widths = columns.Select(x => (x.FillWeight / total * dispWidth).Round(0).ToInt()).ToList();
            // The last column takes whatever width remains, so the widths always add up to
            // dispWidth. For example, dgvHead weights total 1010; at a width of 557, clmHead4
            // (396) gets 396/1010*557 ≈ 218.4, rounded to 218, and rounding leftovers land on
            // clmHead7.
            int last = dispWidth - widths.Take(widths.Count - 1).Sum();
            widths[widths.Count - 1] = last;

            //　各列をその長さに調整する。
            foreach ((DataGridViewColumn col, int width) in (columns, widths))
            {
                // The mode is switched off Fill first; a Fill column's width is recomputed by the
                // grid, so an assigned Width would not hold.
                col.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
                col.Width = width;
            }
        }

        //自動調整
        private void SetTextAndAdjustFont(System.Windows.Forms.DataGridView dgv, System.Windows.Forms.DataGridViewCell cell, string text)
        {
            // The Graphics object is only used for measuring and is disposed after each call.
            using (var g = dgv.CreateGraphics())
            {
                // Four pixels are held back in each direction as padding inside the cell.
                System.Drawing.SizeF drawSize = new System.Drawing.SizeF(cell.Size.Width - 4, cell.Size.Height - 4);

                System.Drawing.Font font = cell.Style.Font ?? dgv.Font;
                System.Drawing.Font bestFitFont = GetBestFitFont(g, text, font, drawSize);

                // The cell keeps the fitted font object; the text is set after it.
                cell.Style.Font = bestFitFont;
                cell.Value = text;
            }
        }

        private System.Drawing.Font GetBestFitFont(System.Drawing.Graphics g, string text, System.Drawing.Font baseFont, System.Drawing.SizeF drawSize)
        {
            // The size drops by 0.1 per try. From 4.5 that allows about 35 tries before the
            // 1-point floor.
            float step = 0.1f;
            float minimumSize = 1f;

            System.Drawing.Font result = baseFont;
            float size = baseFont.Size;

            // If no size above 1 fits, the last font tried (a little above 1) is returned anyway.
            // If baseFont is already 1 or smaller, baseFont itself is returned.
            while (size > minimumSize)
            {
                // Only rejected candidates are disposed, never baseFont, which the caller still
                // owns.
                if (result != baseFont)
                {
                    result.Dispose();
                }

                // The first try uses baseFont's own size, so text that already fits still gets a
                // new font object of the same size.
                result = baseFont.CreateSizeChangedFont(size);
                var measuredSize = g.MeasureString(text, result);

                // A size is accepted only when the text fits both the width and the height.
                if (measuredSize.Width <= drawSize.Width &&
                    measuredSize.Height <= drawSize.Height)
                {
                    break;
                }

                size -= step;
            }

            return result;
        }

        /// <summary>
        /// 年月日時分秒の日時データを<see cref="DateTime.ToShortDateString"/>で文字列化します
        /// </summary>
        /// <param name="date"></param>
        /// <returns></returns>
        private string DateToStr(DateTime date)
        {
            // Dates reported unset by IsDefault print as empty. Others use the current culture's
            // short date format.
            return date.IsDefault() ? "" : date.ToShortDateString();
        }

        /// <summary>
        /// 複数行の文字列を単一行の文字列化します
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        private string SingleLineText(string text)
        {
            // "\r\n" is replaced before "\n" so a Windows line break becomes one space, not two. A
            // null text throws here.
            return text.Replace("\r\n", " ").Replace("\n", " ");
        }

        /// <summary>
        /// Every label is looked up by this class's name plus a number.
        /// </summary>
        private static string ResStr(int no) => Program.ResStr.Get(nameof(CraneInspactionPdfLayoutForm), no);

        #endregion
    }
}
