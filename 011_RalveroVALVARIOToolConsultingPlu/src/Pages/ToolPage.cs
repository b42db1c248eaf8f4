/*
 * Holds the client's page for describing a tool and the trial page. Both pages edit an object
 * given to their constructor and copy the entries back only in GoForward, while attached files are
 * uploaded at once through the workflow and added to that object. ToolPage fills its controls when
 * shown, can read a run from the result files to offer its program spans, and on Next stores the
 * item in the consultation, saves it to the server and goes back. TrialPage only copies the state
 * and comment into the trial, with no server call of its own.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Mc;
using Ralvero.VALVARIO.KMLib.ToolConsultings;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.ViewerPluginBase;

namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
	/// <summary>
	/// The client describes a tool to consult about: theme, target, the tool used now, and the run and program
	/// spans it cuts in (their feed, speed and time are taken from the run's trends); files can be attached.
	/// "Next" adds the item (or changes the one given) and goes back.
	/// </summary>
	internal class ToolPage : PageBase
	{
		/// <summary>
		/// The current state being edited: for a new item it is added in GoForward, for an existing
		/// item it replaces item.Current.
		/// </summary>
		private readonly ToolConsultingCurrentInfo current;
		/// <summary>
		/// Null when a new item is being added.
		/// </summary>
		private readonly ToolConsultingItemInfo item;
		private readonly TextBox txtTheme = new TextBox { Dock = DockStyle.Top };
		private readonly TextBox txtTargetValue = new TextBox { Dock = DockStyle.Top };
		private readonly TextBox txtToolName = new TextBox { Dock = DockStyle.Top };
		private readonly TextBox txtToolMaker = new TextBox { Dock = DockStyle.Top };
		private readonly NumericUpDown numDiameter = new NumericUpDown { Dock = DockStyle.Top, DecimalPlaces = 2, Maximum = 10000 };
		private readonly NumericUpDown numCutterCount = new NumericUpDown { Dock = DockStyle.Top, Maximum = 1000 };
		private readonly DateTimePicker dtpRun = new DateTimePicker { Dock = DockStyle.Top, Format = DateTimePickerFormat.Custom, CustomFormat = "yyyy/MM/dd HH:mm:ss" };
		private readonly KmButton btnLoadRun = new KmButton { Dock = DockStyle.Top, Height = 30 };
		private readonly CheckedListBox lstSpans = new CheckedListBox { Dock = DockStyle.Top, Height = 120, CheckOnClick = true, IntegralHeight = false };
		private readonly ListBox lstFiles = new ListBox { Dock = DockStyle.Top, Height = 60 };
		private readonly KmButton btnAddFile = new KmButton { Dock = DockStyle.Top, Height = 30 };
		private readonly Label[] labels;

		public ToolPage(ToolConsultingCurrentInfo current, ToolConsultingItemInfo item)
		{
			this.current = current;
			this.item = item;
			var rows = new Control[] { txtTheme, txtTargetValue, txtToolName, txtToolMaker, numDiameter, numCutterCount, dtpRun, btnLoadRun, lstSpans, lstFiles, btnAddFile };
			// One label per row, buttons included, so labels[i] matches rows[i]; the labels of the
			// buttons are never added to the panel.
			labels = rows.Select(_ => new Label { Dock = DockStyle.Top, Height = 22 }).ToArray();
			// Rows are added last to first because every control docks to the top; each row's
			// label is added after it, which puts the label just above the control.
			for (var i = rows.Length - 1; i >= 0; i--)
			{
				pnlMain.Controls.Add(rows[i]);
				if (rows[i] is KmButton == false) pnlMain.Controls.Add(labels[i]);
			}
			btnLoadRun.Click += (_, _) => Skin.ExceptionMsg(LoadRun);
			btnAddFile.Click += (_, _) => Skin.ExceptionMsg(AddFile);
		}

		/// <summary>The run the spans are chosen from (null until one is read).</summary>
		internal CutResult Result { get; private set; }

		public override bool CanUseNextButtonInner => true;

		protected override void OnNavigatingInner()
		{
			// Resource numbers for the labels in row order; 0 leaves the caption empty, which is
			// used for the two buttons, since they get their own texts.
			var texts = new[] { 1, 2, 3, 4, 5, 6, 7, 0, 8, 9, 0 };
			for (var i = 0; i < labels.Length; i++) labels[i].Text = texts[i] == 0 ? "" : ResStr(texts[i]);
			btnLoadRun.Text = ResStr(10);
			btnAddFile.Text = ResStr(11);
			txtTheme.Text = current.Theme;
			txtTargetValue.Text = current.TargetValue;
			txtToolName.Text = current.Tool.Name;
			txtToolMaker.Text = current.Tool.Maker;
			// The values are clamped to the controls' ranges, because setting NumericUpDown.Value
			// outside Minimum and Maximum throws; e.g. a diameter of 12000 shows as 10000.
			numDiameter.Value = (decimal)Math.Max(0, Math.Min(10000, current.Tool.Diameter));
			numCutterCount.Value = Math.Max(0, Math.Min(1000, current.Tool.CutterCount));
			// The picker starts at the date of the first saved span (time part dropped), or at
			// today when there is none.
			dtpRun.Value = current.PrgSpans.FirstOrDefault()?.BeginDate.Date ?? DateTime.Today;
			// Before any run is read, the list shows the saved spans, all checked.
			DrawSpans(current.PrgSpans);
		}

		protected override void DrawInner()
		{
			lstFiles.Items.Clear();
			foreach (var f in current.Files) lstFiles.Items.Add(f.Name);
		}

		/// <summary>Reads the machine's run that started at the chosen time and lists its program spans.</summary>
		internal void LoadRun() => LoadRun(dtpRun.Value);

		internal void LoadRun(DateTime begin)
		{
			var result = new CutResult();
			using (var reader = new CutResultFileReader(begin))
			{
				// A false result from ReadAll is reported through Program.ThrowException, and
				// Result keeps the earlier run.
				if (reader.ReadAll(result, Info.Mc.McId, true).Not()) Program.ThrowException(ResStr(12));
			}
			Result = result;
			// The main program number is taken from the run only when the consultation has none
			// yet.
			if (Info.Process.MainPrgNo.IsNullOrEmpty()) Info.Process.MainPrgNo = result.MainPrgNoStr;
			DrawSpans(result.TargetPathResult.PrgSpans);
		}

		private void DrawSpans(List<PrgSpan> spans)
		{
			lstSpans.Items.Clear();
			foreach (var span in spans)
			{
				// A span stays checked when a saved span has the same program, block number and
				// begin time, so rereading the same run keeps the earlier choice.
				var checkedNow = current.PrgSpans.Any(x => x.PrgName == span.PrgName && x.BlockNo == span.BlockNo && x.BeginDate == span.BeginDate);
				lstSpans.Items.Add(new Nameable<PrgSpan>($"{span.PrgName} N{span.BlockNo}  {span.BeginDate:HH:mm:ss}-{span.EndDate:HH:mm:ss}", span), checkedNow);
			}
		}

		/// <summary>Chooses the spans (by their index in the list).</summary>
		internal void CheckSpans(params int[] indexes)
		{
			// The indexes follow the current list order; an index out of range throws.
			foreach (var i in indexes) lstSpans.SetItemChecked(i, true);
		}

		private void AddFile()
		{
			using (var dlg = new OpenFileDialog())
			{
				if (dlg.ShowDialog(this) != DialogResult.OK) return;
				// The file is uploaded now, before Next, and its record is added to current's
				// files.
				current.Files.Add(Seq.AddFile(new FileInfo(dlg.FileName)));
				Draw();
			}
		}

		/// <summary>Takes the entries; adds the item (or keeps the changed one) on the server and goes back.</summary>
		public override bool GoForward()
		{
			current.Theme = txtTheme.Text.Trim();
			current.TargetValue = txtTargetValue.Text.Trim();
			current.Tool.Name = txtToolName.Text.Trim();
			current.Tool.Maker = txtToolMaker.Text.Trim();
			current.Tool.Diameter = (double)numDiameter.TypedValue();
			current.Tool.CutterCount = (int)numCutterCount.TypedValue();
			// Runs after the text fields are copied, so it checks the new entries.
			current.ValidateTheme();
			var spans = lstSpans.CheckedItems.Cast<Nameable<PrgSpan>>().Select(x => x.Value).ToList();
			// The spans, and the values computed from the run's trends, change only when a run was
			// read and at least one span is checked; otherwise the saved spans and values stay as
			// they were.
			if (Result != null && spans.Count > 0)
			{
				current.PrgSpans = spans;
				current.Calc(Result, spans);
			}
			// A new item is appended to the consultation; an existing item gets the edited object.
			if (item == null) Info.Items.Add(new ToolConsultingItemInfo { Current = current });
			else item.Current = current;
			// The save comes before going back; in a SinglePageForm NavigationFrame is null and
			// nothing navigates.
			Seq.UpdateInfoToServer();
			NavigationFrame?.GoBack();
			return true;
		}

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(ToolPage), no);
	}

	/// <summary>The client's field trial of a proposed tool: its state, the result, the files.</summary>
	internal class TrialPage : PageBase
	{
		private readonly ToolConsultingTrialInfo trial;
		private readonly ComboBox cboState = new ComboBox { Dock = DockStyle.Top, DropDownStyle = ComboBoxStyle.DropDownList };
		private readonly TextBox txtComment = new TextBox { Dock = DockStyle.Top, Multiline = true, Height = 160, ScrollBars = ScrollBars.Vertical };
		private readonly ListBox lstFiles = new ListBox { Dock = DockStyle.Top, Height = 80 };
		private readonly KmButton btnAddFile = new KmButton { Dock = DockStyle.Top, Height = 30 };
		private readonly Label lblState = new Label { Dock = DockStyle.Top, Height = 22 };
		private readonly Label lblComment = new Label { Dock = DockStyle.Top, Height = 22 };
		private readonly Label lblFiles = new Label { Dock = DockStyle.Top, Height = 22 };

		public TrialPage(ToolConsultingTrialInfo trial)
		{
			this.trial = trial;
			// Added bottom to top, because each control docks to the top, so the state label ends
			// up first.
			foreach (var c in new Control[] { btnAddFile, lstFiles, lblFiles, txtComment, lblComment, cboState, lblState }) pnlMain.Controls.Add(c);
			btnAddFile.Click += (_, _) => Skin.ExceptionMsg(() =>
			{
				using (var dlg = new OpenFileDialog())
				{
					if (dlg.ShowDialog(this) != DialogResult.OK) return;
					// The file is uploaded at once and its record added to the trial's files.
					trial.Files.Add(Seq.AddFile(new FileInfo(dlg.FileName)));
					Draw();
				}
			});
		}

		protected override void OnNavigatingInner()
		{
			lblState.Text = ResStr(1);
			lblComment.Text = ResStr(2);
			lblFiles.Text = ResStr(3);
			btnAddFile.Text = ResStr(4);
			// None is not offered as a choice; a trial still at None shows as Yet.
			var states = new List<ToolConsultingTrialState> { ToolConsultingTrialState.Yet, ToolConsultingTrialState.Commit, ToolConsultingTrialState.Closed };
			cboState.Items.Set(states, x => x.Name());
			cboState.SelectItem(trial.State == ToolConsultingTrialState.None ? ToolConsultingTrialState.Yet : trial.State);
			txtComment.Text = trial.Comment;
		}

		protected override void DrawInner()
		{
			lstFiles.Items.Clear();
			foreach (var f in trial.Files) lstFiles.Items.Add(f.Name);
		}

		public override bool GoForward()
		{
			// Copies the entries into the trial only; nothing is sent to the server here, and the
			// page always accepts.
			trial.State = cboState.SelectedItem<ToolConsultingTrialState>();
			trial.Comment = txtComment.Text;
			return true;
		}

		private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(TrialPage), no);
	}
}
