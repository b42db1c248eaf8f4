/*
 * Builds the sections that show a consultation item and the panel used to share and approve a
 * consultation. The base view lays out a two-column grid from a list of labels, fills the values
 * by row index and can copy its title and grid into an Excel sheet. The derived views choose their
 * labels, fill the rows from the item and react to double-clicks on given rows. The current-state
 * view shows the client's side, the proposal view lets the maker write and complete a proposal,
 * and the share view collects the maker's details and passes approval tokens to the workflow.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using OfficeOpenXml;
using Ralvero.Common.Data;
using Ralvero.Common.Data.EPPlus;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	/// <summary>A titled section of an item's view: a header with a title and a button, and a grid of label/value rows.</summary>
	internal class InfoViewBase : UserControl
	{
		protected readonly Label lblTitle = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft };
		protected readonly KmButton btnAction = new KmButton { Dock = DockStyle.Right, AutoSize = true, Visible = false };
		protected readonly InfoGrid grid = new InfoGrid { Dock = DockStyle.Fill };

		public InfoViewBase()
		{
			var header = new Panel { Dock = DockStyle.Top, Height = 30 };
			header.Controls.Add(lblTitle);
			header.Controls.Add(btnAction);
			var body = new Panel { Dock = DockStyle.Fill, Padding = new Padding(8) };
			body.Controls.Add(grid);
			// The body is added before the header so that the header, last in the collection, is
			// docked first and the Fill body takes only the space left below it.
			Controls.Add(body);
			Controls.Add(header);
			// In the designer the grid is left uninitialised and no double-click handler is
			// attached.
			if (Program.IsDesignMode) return;
			grid.Init(Gui.VeryDarkBackColor);
			grid.CellDoubleClick += (_, e) => Skin.ExceptionMsg(() => OnCellDoubleClick(e));
		}

		protected ConsultingSeq Seq { get; set; }
		protected ToolConsultingItemInfo Item { get; set; }

		/// <summary>Lays out one label column and one value column with the labels.</summary>
		protected void InitRows(params string[] labels)
		{
			grid.ColumnCount = 2;
			// One row per label; SetValues later fills the rows by index, so the labels and the
			// values must be given in the same order.
			grid.RowCount = labels.Length;
			grid.InitHeaderColumn(grid.Columns[0]);
			grid.Columns[0].Width = 120;
			grid.Columns[1].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
			for (var i = 0; i < labels.Length; i++)
			{
				grid[0, i].Value = labels[i];
				// Only the value column wraps, so multi-line values such as the list of file names
				// show on several lines.
				grid[1, i].Style.WrapMode = DataGridViewTriState.True;
			}
			grid.ResizeAutoHeight();
		}

		protected void SetValues(params object[] values)
		{
			// Values beyond the row count are dropped, and rows without a value keep what they
			// held; e.g. with six rows, two values fill only the first two.
			for (var i = 0; i < values.Length && i < grid.RowCount; i++) grid[1, i].Value = values[i];
			Refresh();
		}

		protected virtual void OnCellDoubleClick(DataGridViewCellEventArgs e)
		{
		}

		public void WriteExcel(ExcelWorksheet sheet, ref int offsetRow, ref int offsetCol)
		{
			// With both offsets 0 the title lands in A1 (EPPlus cells are 1-based) and the grid is
			// written with a row offset of 1, below the title.
			sheet.Cells[offsetRow + 1, offsetCol + 1].Value = lblTitle.Text;
			new DataGridViewToExcel
			{
				OffsetRow = offsetRow + 1,
				OffsetCol = offsetCol,
				CellBackColorSupport = true,
				CellForeColorSupport = true,
				CellLineSupport = true,
				ColumnAutoFitSupport = true,
			}.Write(grid, sheet, null);
			// Only the column offset advances, by the grid's two columns, so successive views are
			// written side by side; offsetRow is left as it was.
			offsetCol += grid.ColumnCount;
		}
	}

	internal partial class ItemInfoView
	{
		/// <summary>Gives the view the viewer's look (before an item is given).</summary>
		public void Init() => Gui.Init(this);
	}

	/// <summary>The client's item: the tool used now, the theme, the target, the process values, the files.</summary>
	internal class CurretInfoView : InfoViewBase
	{
		public void Init(ConsultingSeq seq, ToolConsultingItemInfo item)
		{
			Seq = seq;
			Item = item;
			lblTitle.Text = ResStr(1);
			// The rows must exist before Draw, since SetValues writes only into rows already laid
			// out.
			InitRows(ResStr(2), ResStr(3), ResStr(4), ResStr(5), ResStr(6), ResStr(7));
			Draw();
		}

		public void Draw()
		{
			if (Item == null) return;
			var c = Item.Current;
			var cfg = c.ProcessConfig;
			// The six values follow the six labels in order; the fourth uses a resource pattern
			// with five arguments for the process values, and the files are joined by line breaks.
			SetValues(
				c.Theme,
				c.TargetValue,
				$"{c.Tool.Name} / {c.Tool.Maker} / φ{c.Tool.Diameter} / {c.Tool.CutterCount}",
				string.Format(ResStr(8), cfg.ModalF, cfg.ModalS, cfg.ModalSMPerMin, cfg.CutterFeedRate, cfg.Time),
				string.Join(", ", c.PrgSpans.Select(x => $"{x.PrgName} N{x.BlockNo}")),
				string.Join("\n", c.Files.Select(x => x.Name)));
		}

		protected override void OnCellDoubleClick(DataGridViewCellEventArgs e)
		{
			// Row index 5 is the sixth row, the attached files; double-clicking it downloads and
			// opens every file of the item.
			if (e.RowIndex == 5) Seq.OpenFile(Item.Current.Files);
		}

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(CurretInfoView), no);
	}

	/// <summary>The maker's proposal for an item (the maker edits it and completes it; an earlier one from the history is read only).</summary>
	internal class ProposalInfoView : InfoViewBase
	{
		/// <summary>
		/// Set when an earlier proposal from the item's history is shown; null for the live
		/// proposal.
		/// </summary>
		private ToolConsultingProposalHistory history;

		public ProposalInfoView()
		{
			btnAction.Click += (_, _) => Skin.ExceptionMsg(Complete);
		}

		/// <summary>The text of the button that completes a proposal.</summary>
		public static string CompleteButtonText => ResStr(4);

		/// <summary>
		/// A history entry shows its stored proposal; otherwise the item's live proposal is shown
		/// and edited.
		/// </summary>
		private ToolConsultingProposalInfo Proposal => history == null ? Item.Proposal : history.Proposal;

		public void Init(ConsultingSeq seq, ToolConsultingItemInfo item, ToolConsultingProposalHistory history)
		{
			Seq = seq;
			Item = item;
			this.history = history;
			lblTitle.Text = ResStr(1);
			btnAction.Text = CompleteButtonText;
			InitRows(ResStr(2), ResStr(3));
			Draw();
		}

		public void Draw()
		{
			if (Item == null) return;
			// Complete is offered only for the live proposal, only to the maker, only once the
			// consultation is started, and only while the proposal is still open.
			btnAction.Visible = history == null && Seq.IsMaker && Seq.Info.Started && Proposal.Completed.Not();
			SetValues(Proposal.Comment, Proposal.Completed ? ResStr(5) : ResStr(6));
		}

		/// <summary>The maker double-clicks the proposal to write it.</summary>
		protected override void OnCellDoubleClick(DataGridViewCellEventArgs e)
		{
			// Editing is refused for history entries, for the client, after the proposal is
			// completed and after the whole consultation is completed; unlike the button, it does
			// not require the consultation to be started.
			if (history != null || Seq.IsMaker.Not() || Proposal.Completed || Seq.Info.Completed) return;
			var text = Proposal.Comment;
			if (Ralvero.VALVARIO.KMLib.Forms.InputBox.Show(ResStr(2), Program.Name, ref text) != DialogResult.OK) return;
			Proposal.Comment = text;
			// The edit is saved to the server at once and the whole window redrawn.
			Seq.UpdateInfoToServer();
			Seq.DrawForm();
		}

		private void Complete()
		{
			// A blank comment is reported through Program.ThrowException before the server is
			// updated.
			if (Proposal.Comment.IsNullOrWhiteSpace()) Program.ThrowException(ResStr(7));
			Seq.UpdateInfoToServerForProposal(Item);
			Seq.DrawForm();
		}

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ProposalInfoView), no);
	}

	/// <summary>
	/// Sharing the consultation while it waits to be started: the client writes the shortcut for the maker; the
	/// maker writes his name and address; both approve with the token the server mailed them.
	/// </summary>
	internal class ShareInfoView : UserControl
	{
		private readonly TextBox txtCompany = new TextBox { Dock = DockStyle.Top };
		private readonly TextBox txtUserName = new TextBox { Dock = DockStyle.Top };
		private readonly TextBox txtMailAddress = new TextBox { Dock = DockStyle.Top };
		private readonly TextBox txtToken = new TextBox { Dock = DockStyle.Top };
		private readonly KmButton btnApprove = new KmButton { Dock = DockStyle.Top, Height = 30 };
		private readonly KmButton btnShareFile = new KmButton { Dock = DockStyle.Top, Height = 30 };
		private readonly Label lblApproved = new Label { Dock = DockStyle.Top, Height = 24 };
		/// <summary>
		/// Captions for the company, user name, mail address and token boxes, in that order.
		/// </summary>
		private readonly Label[] labels = Enumerable.Range(0, 4).Select(_ => new Label { Dock = DockStyle.Top, Height = 22 }).ToArray();
		private ConsultingSeq seq;

		public ShareInfoView()
		{
			Height = 330;
			Padding = new Padding(8);
			// Every control docks to the top, so they are added in reverse to appear top to bottom
			// in the order listed.
			var rows = new Control[] { btnShareFile, labels[0], txtCompany, labels[1], txtUserName, labels[2], txtMailAddress, lblApproved, labels[3], txtToken, btnApprove };
			foreach (var c in rows.Reverse()) Controls.Add(c);
			btnApprove.Click += (_, _) => Skin.ExceptionMsg(() =>
			{
				// The token is trimmed before Approve, which rereads the consultation and redraws;
				// the box is cleared after the call.
				seq.Approve(txtToken.Text.Trim());
				txtToken.Text = "";
			});
			btnShareFile.Click += (_, _) => Skin.ExceptionMsg(() => seq.OutputShareConfig());
		}

		public void Init(ConsultingSeq seq)
		{
			this.seq = seq;
			btnShareFile.Text = ResStr(1);
			labels[0].Text = ResStr(2);
			labels[1].Text = ResStr(3);
			labels[2].Text = ResStr(4);
			labels[3].Text = ResStr(5);
			btnApprove.Text = ResStr(6);
			var maker = seq.Info.Maker;
			txtCompany.Text = maker.Company;
			txtUserName.Text = maker.UserName;
			txtMailAddress.Text = maker.MailAddress;
			Draw();
		}

		private void Draw()
		{
			var info = seq.Info;
			// Only the client gets the share-file button, and only the maker can edit the maker
			// fields.
			btnShareFile.Visible = seq.IsClient;
			txtCompany.ReadOnly = txtUserName.ReadOnly = txtMailAddress.ReadOnly = seq.IsClient;
			// Both approvals go into one resource pattern with two arguments, each word chosen by
			// that side's Approved flag.
			lblApproved.Text = string.Format(ResStr(7), info.Client.Approved ? ResStr(8) : ResStr(9), info.Maker.Approved ? ResStr(8) : ResStr(9));
		}

		/// <summary>Takes the maker's entries into the consultation.</summary>
		public void UpdateCtlToInfo()
		{
			// Changes Info only in memory; nothing reaches the server until the workflow saves it.
			var maker = seq.Info.Maker;
			maker.Company = txtCompany.Text.Trim();
			maker.UserName = txtUserName.Text.Trim();
			maker.MailAddress = txtMailAddress.Text.Trim();
		}

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ShareInfoView), no);
	}
}
