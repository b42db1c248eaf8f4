/*
 * Turns a set of MsgBoxButtons flags into up to four visible, right-docked buttons separated by
 * spacer panels, and records which one was pressed. Init hides everything, then captions and shows
 * one button per flag in split order. It wires OK and Cancel flags to the parent form's Accept and
 * Cancel buttons and defaults Result to the last flag. A click stores the button's Tag in Result
 * and raises ButtonClick, which MsgBox handles by closing its form.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI {
	class MsgBoxButtonMenu : UserControl {
		public MsgBoxButtonMenu() {
			InitializeComponent();
			// The dummy button sits off-screen so it can hold focus unseen when keyboard clicks
			// are disabled.
			btnDummy.Location = new Point( -100, -100 );
		}

		public MsgBoxButtons Result { get; private set; }

		public bool BeginFocusButtonIsRight { get; set; }
		public int ButtonWidth { get; set; } = 150;

		public void Init(MsgBoxButtons buttons) {
			Init(buttons, new Dictionary<MsgBoxButtons, string>());
		}

		/// <summary>
		/// ParentForm must already be set, because Accept/Cancel mapping and the Shown hook use it.
		/// Flag i is placed on button i and spacer i.
		/// </summary>
		public void Init(MsgBoxButtons buttons, Dictionary<MsgBoxButtons, string> buttonTexts) {

			var btns = buttons.Split();

			mBtns = this.CreateControlList<Button>(btn0);
			mBtnSplits = this.CreateControlList<Panel>(pnlBtnSplit0);

			this.VisibleButtonCount = 0;
			foreach (var b in mBtns.Values) {
				b.Visible = false;
			}

			foreach (var p in mBtnSplits.Values) {
				p.Visible = false;
			}

			for (int i = 0; i < btns.Count; i++) {
				var btn = btns[i];
				string text = buttonTexts.ValueOrDefault(btn, btn.ToText());
				AddButton(btns[i], i, text);
			}
			Result = btns.LastOrDefault(MsgBoxButtons.None);

			this.ParentForm.Shown += ParentForm_Shown;
		}

		/// <summary>
		/// The hidden dummy takes focus so that Enter or Space cannot press a real button.
		/// Otherwise, with BeginFocusButtonIsRight, the visible button with the highest index is
		/// focused.
		/// </summary>
		void ParentForm_Shown(object sender, EventArgs e) {
			this.ParentForm.Shown -= ParentForm_Shown;

			if (KeyboardClickDisabled) {
				btnDummy.Focus();
			}
			else if (BeginFocusButtonIsRight) {
				var keys = new List<int>(this.mBtns.Keys);
				keys.Reverse();
				foreach (var key in keys) {
					if (mBtns[key].Visible) {
						mBtns[key].Focus();
						break;
					}
				}
			}
		}

		private void AddButton(MsgBoxButtons btn, int index, string text) {
			var btnCtrl = mBtns[index];
			btnCtrl.Width = ButtonWidth;
			btnCtrl.Text = text;
			btnCtrl.Visible = true;
			if (btn.IsOk()) {
				var p = this.ParentForm;
				p.AcceptButton = btnCtrl;
			}
			if (btn.IsCancel()) {
				var p = this.ParentForm;
				p.CancelButton = btnCtrl;
			}
			// The Tag carries the flag that btn_Click, ClickButton and SetButtonEnabled later
			// match against.
			btnCtrl.Tag = btn;

			mBtnSplits[index].Visible = true;
			VisibleButtonCount++;
		}

		public void ClickButton(MsgBoxButtons btn) {
			foreach (var b in mBtns.Values) {
				// Every button whose Tag equals btn is clicked, which raises btn_Click just as a
				// user click would.
				if (b.TagOrDefault(MsgBoxButtons.None) == btn) {
					b.PerformClick();
				}
			}
		}

		public event EventHandler ButtonClick = delegate { };

		private SortedList<int, Button> mBtns = new SortedList<int, Button>();
		private SortedList<int, Panel> mBtnSplits = new SortedList<int, Panel>();

		void btn_Click(object sender, EventArgs e) {
			Result = (sender as Button).TagOrDefault(MsgBoxButtons.None);

			ButtonClick(this, EventArgs.Empty);
		}

		public void ClickFirstButton() {
			btn0.PerformClick();
		}

		public void SetButtonEnabled(MsgBoxButtons buttons, bool enabled) {
			foreach (var b in mBtns.Values) {
				// Buttons whose Tag shares any bit with the mask are switched; all others are
				// skipped.
				if (b.TagOrDefault(MsgBoxButtons.None).AnyBitOn(buttons).Not()) continue;

				b.Enabled = enabled;
			}
		}

		public int TotalButtonWidth {
			get {
				// With three visible buttons at 150 px and 15-px spacers, the total is 3 * 165 =
				// 495.
				return VisibleButtonCount * (ButtonWidth + pnlBtnSplit0.Width);
			}
		}
		int VisibleButtonCount { get; set; }

		public bool KeyboardClickDisabled { get; set; }

		private IContainer components;

		protected override void Dispose(bool disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region コンポーネント デザイナーで生成されたコード

		/// <summary> 
		/// デザイナー サポートに必要なメソッドです。このメソッドの内容を 
		/// コード エディターで変更しないでください。
		/// </summary>
		private void InitializeComponent() {
			this.pnlBtnSplit0 = new System.Windows.Forms.Panel();
			this.btn0 = new System.Windows.Forms.Button();
			this.pnlBtnSplit1 = new System.Windows.Forms.Panel();
			this.btn1 = new System.Windows.Forms.Button();
			this.pnlBtnSplit2 = new System.Windows.Forms.Panel();
			this.btn2 = new System.Windows.Forms.Button();
			this.pnlBtnSplit3 = new System.Windows.Forms.Panel();
			this.btn3 = new System.Windows.Forms.Button();
			this.btnDummy = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// pnlBtnSplit0
			// 
			this.pnlBtnSplit0.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlBtnSplit0.Location = new System.Drawing.Point( 140, 20 );
			this.pnlBtnSplit0.Name = "pnlBtnSplit0";
			this.pnlBtnSplit0.Size = new System.Drawing.Size( 15, 40 );
			this.pnlBtnSplit0.TabIndex = 15;
			// 
			// btn0
			// 
			this.btn0.Dock = System.Windows.Forms.DockStyle.Right;
			this.btn0.Location = new System.Drawing.Point( 155, 20 );
			this.btn0.Name = "btn0";
			this.btn0.Size = new System.Drawing.Size( 150, 40 );
			this.btn0.TabIndex = 8;
			this.btn0.Text = "***";
			this.btn0.UseVisualStyleBackColor = true;
			this.btn0.Click += new System.EventHandler( this.btn_Click );
			// 
			// pnlBtnSplit1
			// 
			this.pnlBtnSplit1.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlBtnSplit1.Location = new System.Drawing.Point( 305, 20 );
			this.pnlBtnSplit1.Name = "pnlBtnSplit1";
			this.pnlBtnSplit1.Size = new System.Drawing.Size( 15, 40 );
			this.pnlBtnSplit1.TabIndex = 14;
			// 
			// btn1
			// 
			this.btn1.Dock = System.Windows.Forms.DockStyle.Right;
			this.btn1.Location = new System.Drawing.Point( 320, 20 );
			this.btn1.Name = "btn1";
			this.btn1.Size = new System.Drawing.Size( 150, 40 );
			this.btn1.TabIndex = 9;
			this.btn1.Text = "***";
			this.btn1.UseVisualStyleBackColor = true;
			this.btn1.Click += new System.EventHandler( this.btn_Click );
			// 
			// pnlBtnSplit2
			// 
			this.pnlBtnSplit2.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlBtnSplit2.Location = new System.Drawing.Point( 470, 20 );
			this.pnlBtnSplit2.Name = "pnlBtnSplit2";
			this.pnlBtnSplit2.Size = new System.Drawing.Size( 15, 40 );
			this.pnlBtnSplit2.TabIndex = 13;
			// 
			// btn2
			// 
			this.btn2.Dock = System.Windows.Forms.DockStyle.Right;
			this.btn2.Location = new System.Drawing.Point( 485, 20 );
			this.btn2.Name = "btn2";
			this.btn2.Size = new System.Drawing.Size( 150, 40 );
			this.btn2.TabIndex = 10;
			this.btn2.Text = "***";
			this.btn2.UseVisualStyleBackColor = true;
			this.btn2.Click += new System.EventHandler( this.btn_Click );
			// 
			// pnlBtnSplit3
			// 
			this.pnlBtnSplit3.Dock = System.Windows.Forms.DockStyle.Right;
			this.pnlBtnSplit3.Location = new System.Drawing.Point( 635, 20 );
			this.pnlBtnSplit3.Name = "pnlBtnSplit3";
			this.pnlBtnSplit3.Size = new System.Drawing.Size( 15, 40 );
			this.pnlBtnSplit3.TabIndex = 11;
			// 
			// btn3
			// 
			this.btn3.Dock = System.Windows.Forms.DockStyle.Right;
			this.btn3.Location = new System.Drawing.Point( 650, 20 );
			this.btn3.Name = "btn3";
			this.btn3.Size = new System.Drawing.Size( 150, 40 );
			this.btn3.TabIndex = 12;
			this.btn3.Text = "***";
			this.btn3.UseVisualStyleBackColor = true;
			this.btn3.Click += new System.EventHandler( this.btn_Click );
			// 
			// btnDummy
			// 
			this.btnDummy.Location = new System.Drawing.Point( -100, -100 );
			this.btnDummy.Name = "btnDummy";
			this.btnDummy.Size = new System.Drawing.Size( 10, 10 );
			this.btnDummy.TabIndex = 16;
			this.btnDummy.Text = "button1";
			this.btnDummy.UseVisualStyleBackColor = true;
			// 
			// MsgBoxButtonMenu
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF( 96F, 96F );
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.Controls.Add( this.btnDummy );
			this.Controls.Add( this.pnlBtnSplit0 );
			this.Controls.Add( this.btn0 );
			this.Controls.Add( this.pnlBtnSplit1 );
			this.Controls.Add( this.btn1 );
			this.Controls.Add( this.pnlBtnSplit2 );
			this.Controls.Add( this.btn2 );
			this.Controls.Add( this.pnlBtnSplit3 );
			this.Controls.Add( this.btn3 );
			this.Name = "MsgBoxButtonMenu";
			this.Padding = new System.Windows.Forms.Padding( 0, 20, 0, 0 );
			this.Size = new System.Drawing.Size( 800, 60 );
			this.ResumeLayout( false );

		}

		#endregion
		private Button btn3;
		private Button btn2;
		private Button btn1;
		private Button btn0;

		private Button btnDummy;

		private Panel pnlBtnSplit3;
		private Panel pnlBtnSplit2;
		private Panel pnlBtnSplit1;
		private Panel pnlBtnSplit0;
	}
}
