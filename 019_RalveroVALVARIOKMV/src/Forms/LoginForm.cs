/*
 * Runs the sign-in dialog: the caller calls Init with the previous sign-in, and Init fills the
 * fields and builds the server list. OK sends the trimmed user id, ViewerId and product version in
 * a LoginArgs, with the password, to Program.Service.Login at the address of the chosen server. A
 * failure comes back as an exception: it is recorded, its message is shown, and the dialog stays
 * open with the password selected. Only a successful sign-in sets LastLoginId, LastTarget and
 * LastPasswd and closes with DialogResult.OK, so the caller should read them only after OK;
 * otherwise they stay "".
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using GalleVio;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Configs;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
	/// <summary>
	/// The sign-in dialog: user id, password and (in developer mode) the server. OK signs in to the
	/// server; a refused sign-in shows the server's message and the dialog stays open.
	/// </summary>
	public class LoginForm : KmDialogBase
	{
		private readonly TextBox txtLoginId = new TextBox();
		private readonly TextBox txtPasswd = new TextBox { UseSystemPasswordChar = true };
		/// <summary>
		/// DropDownList keeps the server to one of the names Init loads; free text cannot be typed.
		/// </summary>
		private readonly ComboBox cboTarget = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList };
		private readonly CheckBox chkSavePasswd = new CheckBox();
		private readonly Label lblTarget = new Label();
		private readonly KmButton btnOk = new KmButton();
		private readonly KmButton btnCancel = new KmButton();

		public LoginForm()
		{
			Text = ResStr(1);
			ClientSize = new Size(420, 220);
			// Column 0 is a fixed 120-pixel label column and column 1 takes the rest; the four
			// rows hold the id, the password, the server and the keep-password box.
			var table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, RowCount = 4, Padding = new Padding(12) };
			table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 120));
			table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
			table.Controls.Add(new Label { Text = ResStr(2), AutoSize = true, Anchor = AnchorStyles.Left }, 0, 0);
			table.Controls.Add(txtLoginId, 1, 0);
			table.Controls.Add(new Label { Text = ResStr(3), AutoSize = true, Anchor = AnchorStyles.Left }, 0, 1);
			table.Controls.Add(txtPasswd, 1, 1);
			lblTarget.Text = ResStr(4);
			lblTarget.AutoSize = true;
			lblTarget.Anchor = AnchorStyles.Left;
			table.Controls.Add(lblTarget, 0, 2);
			table.Controls.Add(cboTarget, 1, 2);
			chkSavePasswd.Text = ResStr(5);
			chkSavePasswd.AutoSize = true;
			// Placed in column 1 with nothing in column 0, so the box lines up under the input
			// fields.
			table.Controls.Add(chkSavePasswd, 1, 3);
			txtLoginId.Dock = txtPasswd.Dock = cboTarget.Dock = DockStyle.Fill;
			pnlMain.Controls.Add(table);

			btnOk.Text = "OK";
			btnCancel.Text = ResStr(6);
			btnOk.Dock = btnCancel.Dock = DockStyle.Right;
			btnOk.Width = btnCancel.Width = 100;
			btnOk.Click += btnOk_Click;
			// Cancel leaves the Last* properties untouched, so they remain "".
			btnCancel.Click += (_, _) => { DialogResult = DialogResult.Cancel; Close(); };
			pnlMenu.Controls.Add(btnOk);
			pnlMenu.Controls.Add(btnCancel);
			// Enter runs btnOk_Click and Esc acts as the cancel button.
			AcceptButton = btnOk;
			CancelButton = btnCancel;
		}

		public string EncryptedPcAuthenticationInfo { get; set; } = "";
		public PersonalInfo PersonalInfo { get; } = new PersonalInfo();
		/// <summary>
		/// Sent as LoginArgs.ViewerId on each OK, so set it before the dialog is shown.
		/// </summary>
		public string ViewerId { get; set; } = "";

		/// <summary>Whether the server can be chosen.</summary>
		public bool TargetVisible
		{
			get => cboTarget.Visible;
			// Hides the label and the combo together; a hidden combo still keeps its selection,
			// and btnOk_Click still uses it.
			set => cboTarget.Visible = lblTarget.Visible = value;
		}

		public string LastLoginId { get; private set; } = "";
		public string LastTarget { get; private set; } = "";

		/// <summary>The password to keep ("" unless the user chose to keep it).</summary>
		public string LastPasswd { get; private set; } = "";

		/// <summary>Fills the dialog with the last sign-in.</summary>
		public void Init(string loginId, string target, string passwd)
		{
			txtLoginId.Text = loginId ?? "";
			txtPasswd.Text = passwd ?? "";
			// The box starts checked only when a saved password is passed, e.g. Init("u", "t", "")
			// leaves it unchecked.
			chkSavePasswd.Checked = string.IsNullOrEmpty(passwd) == false;
			cboTarget.Items.Clear();
			// Which server names are offered depends on Program.Config.DeveloperDebug.
			foreach (var name in WebApiConfig.GetTargetNames(Program.Config.DeveloperDebug)) cboTarget.Items.Add(name);
			// An unknown or null saved server falls back to WebApiConfig.OutTarget; if that name
			// is not listed either, no item is selected and the next line picks the first one.
			cboTarget.SelectedItem = cboTarget.Items.Contains(target ?? "") ? target : WebApiConfig.OutTarget;
			if (cboTarget.SelectedIndex < 0 && cboTarget.Items.Count > 0) cboTarget.SelectedIndex = 0;
			// Focus goes to the id when it is empty, otherwise straight to the password.
			ActiveControl = txtLoginId.Text.Length == 0 ? txtLoginId : txtPasswd;
		}

		private void btnOk_Click(object sender, EventArgs e)
		{
			// SelectedItem is null only when the list is empty; OutTarget is then used.
			var target = cboTarget.SelectedItem as string ?? WebApiConfig.OutTarget;
			var args = new LoginArgs
			{
				OperationUser = txtLoginId.Text.Trim(),
				ViewerId = ViewerId,
				AppVersion = Application.ProductVersion,
			};
			try
			{
				Cursor = Cursors.WaitCursor;
				Program.Service.Login(WebApiConfig.GetAddress(target), args, txtPasswd.Text);
			}
			catch (Exception x)
			{
				Program.SetErr(x);
				Cursor = Cursors.Default;
				MsgBox.Show(x.Message, Text, MsgBoxButtons.OK, MessageBoxIcon.Error);
				// Selecting the whole password lets the user retype it at once.
				txtPasswd.SelectAll();
				txtPasswd.Focus();
				return;
			}
			Cursor = Cursors.Default;
			// Stores the trimmed id, the same value that was sent.
			LastLoginId = args.OperationUser;
			LastTarget = target;
			// The password is kept only when the keep-password box is checked, otherwise "".
			LastPasswd = chkSavePasswd.Checked ? txtPasswd.Text : "";
			DialogResult = DialogResult.OK;
			Close();
		}

		/// <summary>
		/// Captions are looked up by this form's name and a number.
		/// </summary>
		private static string ResStr(int no) => Program.ResStr.Get(nameof(LoginForm), no);
	}
}
