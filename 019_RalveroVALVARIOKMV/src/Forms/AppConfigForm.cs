/*
 * Shows a dialog that collects the user's name, company, place, department, group, division and
 * mail address into the AppConfig held in Config, which must be set before Load. On load, each
 * control is bound to a Config property through an EditorFlow, with steps that refill the combo
 * lists from PersonalInfos placed between the bindings. Empty company and mail fields are then
 * filled from the service. The editor component raises ConfigToCtl, CtlToConfig and Validate, and
 * this form passes them on to the flow and to Config. OK validates, rewrites the mail address,
 * asks for confirmation and closes with DialogResult.OK; button1 closes with DialogResult.No.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Linq.Expressions;
using Ralvero.Common;
using Ralvero.Common.UI;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Forms;
using GalleVio;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.KMV.Forms
{
	public class AppConfigForm : KmDialogBase
	{
		private EditorFlow<Configs.AppConfig> Flow
		{
			get;
			set;
		}
		/// <summary>
		/// True only when Config had no mail address at load and the server's address was blank; in
		/// non-master mode Draw then leaves txtMailAddress editable.
		/// </summary>
		private bool ServerMailAddressIsEmpty
		{
			get;
			set;
		}
		/// <summary>
		/// Starts as an empty list, so the combo-refill steps have a non-null list even when the
		/// fetch in Load throws.
		/// </summary>
		private List<PersonalInfo> PersonalInfos
		{
			get;
			set;
		} = new List<PersonalInfo>();
		public Configs.AppConfig Config
		{
			get;
			set;
		}
		
		public AppConfigForm()
		{
			InitializeComponent();

			this.ChangeFont();
			Gui.Init(this);
			ServerMailAddressIsEmpty = false;
      button1.Text = ResStr(7);
			labName.Text = ResStr(15);
			lblDivision.Text = ResStr(18);
			labGroup.Text = ResStr(21);
			labDepartment.Text = ResStr(24);
			labPlace.Text = ResStr(27);
			labCompany.Text = ResStr(30);
			label1.Text = ResStr(31);
			this.Text = ResStr(33);
		}
		private static string ResStr(int no)
		{
			return Program.ResStr.Get(nameof(AppConfigForm),no);
		}
		private void AppCofigForm_Load(object sender, System.EventArgs e)
		{
			// Steps run in the order they are added: each list refill comes just before the combo
			// it feeds, and the department, group and division lists are built from Config's
			// current values.
			Flow = new EditorFlow<Configs.AppConfig>(Config);
			Flow.Add(txtName, x=>x.PersonalName);
			Flow.Add(()=>cboPlace.Items.Set(PersonalInfos.GetPlaces()));
			Flow.Add(cboPlace, x=>x.Place);
			Flow.Add(()=>cboDepartment.Items.Set(PersonalInfos.GetDepartments(Config)));
			Flow.Add(cboDepartment, x=>x.Department);
			Flow.Add(()=>cboGroup.Items.Set(PersonalInfos.GetGroups(Config)));
			Flow.Add(cboGroup, x=>x.Group);
			Flow.Add(txtCompany, x=>x.UserCompanyName);
			Flow.Add(()=>cboDivision.Items.Set(PersonalInfos.GetDivisions(Config)));
			Flow.Add(cboDivision, x=>x.Division);
			Flow.Add(()=>lblDomain.Text = "@" + MailAddressHelper.MasterDomain);
			
			// In master mode only the local part is typed; the full address is rebuilt as that
			// text plus lblDomain's text, e.g. "abc" + "@" + MasterDomain.
			if (Program.IsMaster)
			{
				Flow.Add(()=>this.txtMailAddressMaster.Text = this.Config.UserMailAddressLocalPart,
									()=>this.Config.UserMailAddress = txtMailAddressMaster.Text + lblDomain.Text);
			}
			else
			{
				Flow.Add(txtMailAddress, x=>x.UserMailAddress);
			}
			this.RefreshTabIndex();
			try
			{
				// Only an empty company name is filled, taking the company of the entry with the
				// lowest McId; with no entries it stays "".
				if (this.Config.UserCompanyName=="")
				{
					var i=Program.Service.GetMyCompanyMcInfoList().OrderBy(x=>x.McId).FirstOrDefault();
					if (i!=null)
					{
						this.Config.UserCompanyName  = i.Company;
					}
				}

				if (this.Config.UserMailAddress == "")
				{
					var info = Program.Service.GetPersonalInfo();
					
					// A blank server address leaves Config's address "" and the field editable;
					// otherwise the server value is copied and Draw makes the field read-only.
					ServerMailAddressIsEmpty = info.UserMailAddress.IsNullOrWhiteSpace();
           if (ServerMailAddressIsEmpty.Not())
            {
					  this.Config.UserMailAddress = info.UserMailAddress;
           }
				}
				// The refill steps read PersonalInfos when they run, not when they were added, so
				// they see this list. A failed fetch is ignored and the empty list is kept; other
				// exceptions above go to Program.SetErr, and loading still goes on.
				Skin.ExceptionIgnore(()=>PersonalInfos=Program.Service.GetPersonalInfos());


			}
			catch(Exception ext)
			{
				Program.SetErr(ext);
			}
			editor.Update(false);
			Draw();
		}
		/// <summary>
		/// Hides whichever mail panel does not match Program.IsMaster; it runs after Load and after
		/// each ConfigToCtl, so the read-only state keeps following ServerMailAddressIsEmpty.
		/// </summary>
		private void Draw()
		{

			if (Program.IsMaster)
			{
				pnlEMail.Visible = false;
			}
			else
			{
				pnlEMailMaster.Visible = false;
				txtMailAddress.ReadOnly = ServerMailAddressIsEmpty.Not();
			}
		}
		#region Edit
		private void editor_ConfigToCtl(object sender, System.EventArgs e)
		{
			Flow.ConfigToCtl();
			Draw();
		}

		private void editor_Validate(object sender, System.EventArgs e)
		{
			Config.Validate();
		}

		private void editor_CtlToConfig(object sender, System.EventArgs e)
		{
			Flow.CtlToConfig();
		}
		/// <summary>
		/// Wired to Validated on the editable text boxes, and to both Validated and
		/// SelectedIndexChanged on the combos.
		/// </summary>
		private void ctl_Change(object s, System.EventArgs e)
		{
			editor.Update(true);
		}
		#endregion
		#region Button
		/// <summary>
		/// A failed ValidateAll or a throw from MailAddressHelper.Validate shows an error and keeps
		/// the dialog open. The returned address replaces Config's, so it stays stored even if the
		/// user then answers Cancel in the confirmation box.
		/// </summary>
		private void btnOK_Click(object sender, System.EventArgs e)
		{
			if (Skin.ExceptionResult(() => Config.ValidateAll()).Not())
			{ 
				Program.ShowErrMsgBox(MsgBoxButtons.OK);
				return;
			}
			try
			{
				Config.UserMailAddress = MailAddressHelper.Validate(Config.UserMailAddress, Program.IsMaster);

			}
			catch (Exception ex)
			{
				Program.ShowErrMsgBox(ex, MsgBoxButtons.OK);
				return;
			}
			if (MsgBox.Show(ResStr(3), ResStr(4), MsgBoxButtons.OKCancel).IsOk())
			{
				this.DialogResult = DialogResult.OK;
			}
		}
		/// <summary>
		/// Closes with DialogResult.No without running any validation.
		/// </summary>
		private void button1_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.No;
		}
		#endregion
		#region Designer
		private System.ComponentModel.IContainer components = null;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AppConfigForm));
			this.panelForm = new Ralvero.Common.UI.PanelEx();
			this.pnlEMailMaster = new Ralvero.Common.UI.LinerPanel();
			this.lblDomain = new System.Windows.Forms.Label();
			this.txtMailAddressMaster = new System.Windows.Forms.TextBox();
			this.labelabSpace8 = new System.Windows.Forms.Label();
			this.labMailAddressMaster = new System.Windows.Forms.Label();
			this.pnlEMail = new Ralvero.Common.UI.LinerPanel();
			this.txtMailAddress = new System.Windows.Forms.TextBox();
			this.labelabSpace7 = new System.Windows.Forms.Label();
			this.labMailAddress = new System.Windows.Forms.Label();
			this.pnlName = new Ralvero.Common.UI.LinerPanel();
			this.txtName = new System.Windows.Forms.TextBox();
			this.labelabSpace4 = new System.Windows.Forms.Label();
			this.labName = new System.Windows.Forms.Label();
			this.pnlDivision = new Ralvero.Common.UI.LinerPanel();
			this.cboDivision = new System.Windows.Forms.ComboBox();
			this.labelabSpace6 = new System.Windows.Forms.Label();
			this.lblDivision = new System.Windows.Forms.Label();
			this.pnlGroup = new Ralvero.Common.UI.LinerPanel();
			this.cboGroup = new System.Windows.Forms.ComboBox();
			this.labSpace1 = new System.Windows.Forms.Label();
			this.labGroup = new System.Windows.Forms.Label();
			this.pnlDepartment = new Ralvero.Common.UI.LinerPanel();
			this.cboDepartment = new System.Windows.Forms.ComboBox();
			this.labSpace2 = new System.Windows.Forms.Label();
			this.labDepartment = new System.Windows.Forms.Label();
			this.pnlPlace = new Ralvero.Common.UI.LinerPanel();
			this.cboPlace = new System.Windows.Forms.ComboBox();
			this.labSpace3 = new System.Windows.Forms.Label();
			this.labPlace = new System.Windows.Forms.Label();
			this.pnlCompany = new Ralvero.Common.UI.LinerPanel();
			this.labelabSpace5 = new System.Windows.Forms.Label();
			this.labCompany = new System.Windows.Forms.Label();
			this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
			this.label1 = new System.Windows.Forms.Label();
			this.btnOK = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.button1 = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
			this.editor = new Ralvero.Common.UI.Editor(this.components);
			this.txtCompany = new System.Windows.Forms.TextBox();
			this.pnlMenu.SuspendLayout();
			this.pnlMain.SuspendLayout();
			this.panelForm.SuspendLayout();
			this.pnlEMailMaster.SuspendLayout();
			this.pnlEMail.SuspendLayout();
			this.pnlName.SuspendLayout();
			this.pnlDivision.SuspendLayout();
			this.pnlGroup.SuspendLayout();
			this.pnlDepartment.SuspendLayout();
			this.pnlPlace.SuspendLayout();
			this.pnlCompany.SuspendLayout();
			this.linerPanel2.SuspendLayout();
			this.SuspendLayout();
			// 
			// pnlMenu
			// 
			this.pnlMenu.Controls.Add(this.btnOK);
			this.pnlMenu.Controls.Add(this.button1);
			this.pnlMenu.Location = new System.Drawing.Point(0, 426);
			this.pnlMenu.Size = new System.Drawing.Size(534, 40);
			// 
			// pnlMain
			// 
			this.pnlMain.AutoSize = true;
			this.pnlMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.pnlMain.Controls.Add(this.panelForm);
			this.pnlMain.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlMain.Padding = new System.Windows.Forms.Padding(10);
			this.pnlMain.Size = new System.Drawing.Size(534, 401);
			// 
			// panelForm
			// 
			this.panelForm.AutoScroll = true;
			this.panelForm.AutoScrollControlIntoView = true;
			this.panelForm.AutoSize = true;
			this.panelForm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.panelForm.BackColor = System.Drawing.Color.Transparent;
			this.panelForm.BorderColor = System.Drawing.Color.Black;
			this.panelForm.BorderStyle = System.Drawing.Drawing2D.DashStyle.Solid;
			this.panelForm.BorderWidth = 0;
			this.panelForm.Controls.Add(this.pnlEMailMaster);
			this.panelForm.Controls.Add(this.pnlEMail);
			this.panelForm.Controls.Add(this.pnlName);
			this.panelForm.Controls.Add(this.pnlDivision);
			this.panelForm.Controls.Add(this.pnlGroup);
			this.panelForm.Controls.Add(this.pnlDepartment);
			this.panelForm.Controls.Add(this.pnlPlace);
			this.panelForm.Controls.Add(this.pnlCompany);
			this.panelForm.Controls.Add(this.linerPanel2);
			this.panelForm.Curvature = 0;
			this.panelForm.Cutting = 0;
			this.panelForm.Dock = System.Windows.Forms.DockStyle.Top;
			this.panelForm.FillColor = System.Drawing.Color.Transparent;
			this.panelForm.FillColor2 = System.Drawing.Color.Transparent;
			this.panelForm.FillColor2Position = 0.5F;
			this.panelForm.FillColor3 = System.Drawing.Color.Empty;
			this.panelForm.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal;
			this.panelForm.Location = new System.Drawing.Point(10, 10);
			this.panelForm.MouseDownBackColor = System.Drawing.Color.Empty;
			this.panelForm.MouseOverBackColor = System.Drawing.Color.Empty;
			this.panelForm.MouseWheelEnabled = true;
			this.panelForm.Name = "panelForm";
			this.panelForm.SeparatorColor = System.Drawing.SystemColors.ControlDark;
			this.panelForm.SeparatorWidth = 1;
			this.panelForm.ShowHSeparator = false;
			this.panelForm.ShowVSeparator = false;
			this.panelForm.Size = new System.Drawing.Size(514, 381);
			this.panelForm.TabIndex = 4;
			this.panelForm.UseCurvatureLeftBottom = true;
			this.panelForm.UseCurvatureLeftTop = true;
			this.panelForm.UseCurvatureRightBottom = true;
			this.panelForm.UseCurvatureRightTop = true;
			this.panelForm.UseCuttingLeftBottom = true;
			this.panelForm.UseCuttingLeftTop = true;
			this.panelForm.UseCuttingRightBottom = true;
			this.panelForm.UseCuttingRightTop = true;
			// 
			// pnlEMailMaster
			// 
			this.pnlEMailMaster.Controls.Add(this.lblDomain);
			this.pnlEMailMaster.Controls.Add(this.txtMailAddressMaster);
			this.pnlEMailMaster.Controls.Add(this.labelabSpace8);
			this.pnlEMailMaster.Controls.Add(this.labMailAddressMaster);
			this.pnlEMailMaster.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlEMailMaster.Location = new System.Drawing.Point(0, 340);
			this.pnlEMailMaster.Name = "pnlEMailMaster";
			this.pnlEMailMaster.Padding = new System.Windows.Forms.Padding(1);
			this.pnlEMailMaster.Size = new System.Drawing.Size(514, 41);
			this.pnlEMailMaster.TabIndex = 60;
			this.pnlEMailMaster.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlEMailMaster.UnderlineVisible = false;
			// 
			// lblDomain
			// 
			this.pnlEMailMaster.SetHorizontalDock(this.lblDomain, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
			this.lblDomain.Location = new System.Drawing.Point(353, 1);
			this.lblDomain.Name = "lblDomain";
			this.lblDomain.Size = new System.Drawing.Size(160, 39);
			this.lblDomain.TabIndex = 36;
			this.lblDomain.Text = "@";
			this.lblDomain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.pnlEMailMaster.SetVerticalDock(this.lblDomain, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// txtMailAddressMaster
			// 
			this.txtMailAddressMaster.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlEMailMaster.SetHorizontalDock(this.txtMailAddressMaster, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.txtMailAddressMaster.Location = new System.Drawing.Point(103, 7);
			this.txtMailAddressMaster.MaxLength = 64;
			this.txtMailAddressMaster.Name = "txtMailAddressMaster";
			this.txtMailAddressMaster.Size = new System.Drawing.Size(250, 26);
			this.txtMailAddressMaster.TabIndex = 33;
			this.pnlEMailMaster.SetVerticalDock(this.txtMailAddressMaster, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.txtMailAddressMaster.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// labelabSpace8
			// 
			this.pnlEMailMaster.SetHorizontalDock(this.labelabSpace8, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labelabSpace8.Location = new System.Drawing.Point(91, 1);
			this.labelabSpace8.Name = "labelabSpace8";
			this.labelabSpace8.Size = new System.Drawing.Size(12, 39);
			this.labelabSpace8.TabIndex = 32;
			this.labelabSpace8.Text = "\u3000";
			this.labelabSpace8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlEMailMaster.SetVerticalDock(this.labelabSpace8, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labMailAddressMaster
			// 
			this.labMailAddressMaster.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlEMailMaster.SetHorizontalDock(this.labMailAddressMaster, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labMailAddressMaster.Location = new System.Drawing.Point(1, 1);
			this.labMailAddressMaster.Name = "labMailAddressMaster";
			this.labMailAddressMaster.Size = new System.Drawing.Size(90, 39);
			this.labMailAddressMaster.TabIndex = 0;
			this.labMailAddressMaster.Text = "E-Mail";
			this.labMailAddressMaster.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlEMailMaster.SetVerticalDock(this.labMailAddressMaster, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// pnlEMail
			// 
			this.pnlEMail.Controls.Add(this.txtMailAddress);
			this.pnlEMail.Controls.Add(this.labelabSpace7);
			this.pnlEMail.Controls.Add(this.labMailAddress);
			this.pnlEMail.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlEMail.Location = new System.Drawing.Point(0, 299);
			this.pnlEMail.Name = "pnlEMail";
			this.pnlEMail.Padding = new System.Windows.Forms.Padding(1);
			this.pnlEMail.Size = new System.Drawing.Size(514, 41);
			this.pnlEMail.TabIndex = 59;
			this.pnlEMail.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlEMail.UnderlineVisible = false;
			// 
			// txtMailAddress
			// 
			this.txtMailAddress.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlEMail.SetHorizontalDock(this.txtMailAddress, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.txtMailAddress.Location = new System.Drawing.Point(103, 7);
			this.txtMailAddress.MaxLength = 256;
			this.txtMailAddress.Name = "txtMailAddress";
			this.txtMailAddress.Size = new System.Drawing.Size(400, 26);
			this.txtMailAddress.TabIndex = 33;
			this.pnlEMail.SetVerticalDock(this.txtMailAddress, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.txtMailAddress.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// labelabSpace7
			// 
			this.pnlEMail.SetHorizontalDock(this.labelabSpace7, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labelabSpace7.Location = new System.Drawing.Point(91, 1);
			this.labelabSpace7.Name = "labelabSpace7";
			this.labelabSpace7.Size = new System.Drawing.Size(12, 39);
			this.labelabSpace7.TabIndex = 32;
			this.labelabSpace7.Text = "\u3000";
			this.labelabSpace7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlEMail.SetVerticalDock(this.labelabSpace7, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labMailAddress
			// 
			this.labMailAddress.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlEMail.SetHorizontalDock(this.labMailAddress, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labMailAddress.Location = new System.Drawing.Point(1, 1);
			this.labMailAddress.Name = "labMailAddress";
			this.labMailAddress.Size = new System.Drawing.Size(90, 39);
			this.labMailAddress.TabIndex = 0;
			this.labMailAddress.Text = "E-Mail";
			this.labMailAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlEMail.SetVerticalDock(this.labMailAddress, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// pnlName
			// 
			this.pnlName.Controls.Add(this.txtName);
			this.pnlName.Controls.Add(this.labelabSpace4);
			this.pnlName.Controls.Add(this.labName);
			this.pnlName.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlName.Location = new System.Drawing.Point(0, 258);
			this.pnlName.Name = "pnlName";
			this.pnlName.Padding = new System.Windows.Forms.Padding(1);
			this.pnlName.Size = new System.Drawing.Size(514, 41);
			this.pnlName.TabIndex = 53;
			this.pnlName.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlName.UnderlineVisible = false;
			// 
			// txtName
			// 
			this.txtName.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlName.SetHorizontalDock(this.txtName, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.txtName.Location = new System.Drawing.Point(103, 7);
			this.txtName.Name = "txtName";
			this.txtName.Size = new System.Drawing.Size(250, 26);
			this.txtName.TabIndex = 33;
			this.pnlName.SetVerticalDock(this.txtName, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.txtName.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// labelabSpace4
			// 
			this.pnlName.SetHorizontalDock(this.labelabSpace4, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labelabSpace4.Location = new System.Drawing.Point(91, 1);
			this.labelabSpace4.Name = "labelabSpace4";
			this.labelabSpace4.Size = new System.Drawing.Size(12, 39);
			this.labelabSpace4.TabIndex = 32;
			this.labelabSpace4.Text = "\u3000";
			this.labelabSpace4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlName.SetVerticalDock(this.labelabSpace4, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labName
			// 
			this.labName.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlName.SetHorizontalDock(this.labName, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labName.Location = new System.Drawing.Point(1, 1);
			this.labName.Name = "labName";
			this.labName.Size = new System.Drawing.Size(90, 39);
			this.labName.TabIndex = 0;
			this.labName.Text = "||氏名||";
			this.labName.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlName.SetVerticalDock(this.labName, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// pnlDivision
			// 
			this.pnlDivision.Controls.Add(this.cboDivision);
			this.pnlDivision.Controls.Add(this.labelabSpace6);
			this.pnlDivision.Controls.Add(this.lblDivision);
			this.pnlDivision.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlDivision.Location = new System.Drawing.Point(0, 217);
			this.pnlDivision.Name = "pnlDivision";
			this.pnlDivision.Padding = new System.Windows.Forms.Padding(1);
			this.pnlDivision.Size = new System.Drawing.Size(514, 41);
			this.pnlDivision.TabIndex = 58;
			this.pnlDivision.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlDivision.UnderlineVisible = false;
			// 
			// cboDivision
			// 
			this.cboDivision.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.cboDivision.FormattingEnabled = true;
			this.pnlDivision.SetHorizontalDock(this.cboDivision, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.cboDivision.Location = new System.Drawing.Point(103, 6);
			this.cboDivision.Name = "cboDivision";
			this.cboDivision.Size = new System.Drawing.Size(250, 28);
			this.cboDivision.TabIndex = 34;
			this.pnlDivision.SetVerticalDock(this.cboDivision, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.cboDivision.SelectedIndexChanged += new System.EventHandler(this.ctl_Change);
			this.cboDivision.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// labelabSpace6
			// 
			this.pnlDivision.SetHorizontalDock(this.labelabSpace6, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labelabSpace6.Location = new System.Drawing.Point(91, 1);
			this.labelabSpace6.Name = "labelabSpace6";
			this.labelabSpace6.Size = new System.Drawing.Size(12, 39);
			this.labelabSpace6.TabIndex = 32;
			this.labelabSpace6.Text = "\u3000";
			this.labelabSpace6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlDivision.SetVerticalDock(this.labelabSpace6, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// lblDivision
			// 
			this.lblDivision.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlDivision.SetHorizontalDock(this.lblDivision, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.lblDivision.Location = new System.Drawing.Point(1, 1);
			this.lblDivision.Name = "lblDivision";
			this.lblDivision.Size = new System.Drawing.Size(90, 39);
			this.lblDivision.TabIndex = 0;
			this.lblDivision.Text = "||課||";
			this.lblDivision.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlDivision.SetVerticalDock(this.lblDivision, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// pnlGroup
			// 
			this.pnlGroup.Controls.Add(this.cboGroup);
			this.pnlGroup.Controls.Add(this.labSpace1);
			this.pnlGroup.Controls.Add(this.labGroup);
			this.pnlGroup.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlGroup.Location = new System.Drawing.Point(0, 176);
			this.pnlGroup.Name = "pnlGroup";
			this.pnlGroup.Padding = new System.Windows.Forms.Padding(1);
			this.pnlGroup.Size = new System.Drawing.Size(514, 41);
			this.pnlGroup.TabIndex = 52;
			this.pnlGroup.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlGroup.UnderlineVisible = false;
			// 
			// cboGroup
			// 
			this.cboGroup.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.cboGroup.FormattingEnabled = true;
			this.pnlGroup.SetHorizontalDock(this.cboGroup, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.cboGroup.Location = new System.Drawing.Point(103, 6);
			this.cboGroup.Name = "cboGroup";
			this.cboGroup.Size = new System.Drawing.Size(250, 28);
			this.cboGroup.TabIndex = 33;
			this.pnlGroup.SetVerticalDock(this.cboGroup, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.cboGroup.SelectedIndexChanged += new System.EventHandler(this.ctl_Change);
			this.cboGroup.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// labSpace1
			// 
			this.pnlGroup.SetHorizontalDock(this.labSpace1, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labSpace1.Location = new System.Drawing.Point(91, 1);
			this.labSpace1.Name = "labSpace1";
			this.labSpace1.Size = new System.Drawing.Size(12, 39);
			this.labSpace1.TabIndex = 32;
			this.labSpace1.Text = "\u3000";
			this.labSpace1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlGroup.SetVerticalDock(this.labSpace1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labGroup
			// 
			this.labGroup.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlGroup.SetHorizontalDock(this.labGroup, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labGroup.Location = new System.Drawing.Point(1, 1);
			this.labGroup.Name = "labGroup";
			this.labGroup.Size = new System.Drawing.Size(90, 39);
			this.labGroup.TabIndex = 0;
			this.labGroup.Text = "||部||";
			this.labGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlGroup.SetVerticalDock(this.labGroup, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// pnlDepartment
			// 
			this.pnlDepartment.Controls.Add(this.cboDepartment);
			this.pnlDepartment.Controls.Add(this.labSpace2);
			this.pnlDepartment.Controls.Add(this.labDepartment);
			this.pnlDepartment.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlDepartment.Location = new System.Drawing.Point(0, 135);
			this.pnlDepartment.Name = "pnlDepartment";
			this.pnlDepartment.Padding = new System.Windows.Forms.Padding(1);
			this.pnlDepartment.Size = new System.Drawing.Size(514, 41);
			this.pnlDepartment.TabIndex = 51;
			this.pnlDepartment.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlDepartment.UnderlineVisible = false;
			// 
			// cboDepartment
			// 
			this.cboDepartment.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.cboDepartment.FormattingEnabled = true;
			this.pnlDepartment.SetHorizontalDock(this.cboDepartment, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.cboDepartment.Location = new System.Drawing.Point(103, 6);
			this.cboDepartment.Name = "cboDepartment";
			this.cboDepartment.Size = new System.Drawing.Size(250, 28);
			this.cboDepartment.TabIndex = 33;
			this.pnlDepartment.SetVerticalDock(this.cboDepartment, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.cboDepartment.SelectedIndexChanged += new System.EventHandler(this.ctl_Change);
			this.cboDepartment.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// labSpace2
			// 
			this.pnlDepartment.SetHorizontalDock(this.labSpace2, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labSpace2.Location = new System.Drawing.Point(91, 1);
			this.labSpace2.Name = "labSpace2";
			this.labSpace2.Size = new System.Drawing.Size(12, 39);
			this.labSpace2.TabIndex = 32;
			this.labSpace2.Text = "\u3000";
			this.labSpace2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlDepartment.SetVerticalDock(this.labSpace2, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labDepartment
			// 
			this.labDepartment.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlDepartment.SetHorizontalDock(this.labDepartment, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labDepartment.Location = new System.Drawing.Point(1, 1);
			this.labDepartment.Name = "labDepartment";
			this.labDepartment.Size = new System.Drawing.Size(90, 39);
			this.labDepartment.TabIndex = 0;
			this.labDepartment.Text = "||本部||";
			this.labDepartment.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlDepartment.SetVerticalDock(this.labDepartment, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// pnlPlace
			// 
			this.pnlPlace.Controls.Add(this.cboPlace);
			this.pnlPlace.Controls.Add(this.labSpace3);
			this.pnlPlace.Controls.Add(this.labPlace);
			this.pnlPlace.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlPlace.Location = new System.Drawing.Point(0, 94);
			this.pnlPlace.Name = "pnlPlace";
			this.pnlPlace.Padding = new System.Windows.Forms.Padding(1);
			this.pnlPlace.Size = new System.Drawing.Size(514, 41);
			this.pnlPlace.TabIndex = 4;
			this.pnlPlace.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlPlace.UnderlineVisible = false;
			// 
			// cboPlace
			// 
			this.cboPlace.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.cboPlace.FormattingEnabled = true;
			this.pnlPlace.SetHorizontalDock(this.cboPlace, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.cboPlace.Location = new System.Drawing.Point(103, 6);
			this.cboPlace.Name = "cboPlace";
			this.cboPlace.Size = new System.Drawing.Size(250, 28);
			this.cboPlace.TabIndex = 33;
			this.pnlPlace.SetVerticalDock(this.cboPlace, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			this.cboPlace.SelectedIndexChanged += new System.EventHandler(this.ctl_Change);
			this.cboPlace.Validated += new System.EventHandler(this.ctl_Change);
			// 
			// labSpace3
			// 
			this.pnlPlace.SetHorizontalDock(this.labSpace3, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labSpace3.Location = new System.Drawing.Point(91, 1);
			this.labSpace3.Name = "labSpace3";
			this.labSpace3.Size = new System.Drawing.Size(12, 39);
			this.labSpace3.TabIndex = 32;
			this.labSpace3.Text = "\u3000";
			this.labSpace3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlPlace.SetVerticalDock(this.labSpace3, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labPlace
			// 
			this.labPlace.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlPlace.SetHorizontalDock(this.labPlace, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labPlace.Location = new System.Drawing.Point(1, 1);
			this.labPlace.Name = "labPlace";
			this.labPlace.Size = new System.Drawing.Size(90, 39);
			this.labPlace.TabIndex = 0;
			this.labPlace.Text = "||場所||";
			this.labPlace.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlPlace.SetVerticalDock(this.labPlace, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// pnlCompany
			// 
			this.pnlCompany.Controls.Add(this.txtCompany);
			this.pnlCompany.Controls.Add(this.labelabSpace5);
			this.pnlCompany.Controls.Add(this.labCompany);
			this.pnlCompany.Dock = System.Windows.Forms.DockStyle.Top;
			this.pnlCompany.Location = new System.Drawing.Point(0, 53);
			this.pnlCompany.Name = "pnlCompany";
			this.pnlCompany.Padding = new System.Windows.Forms.Padding(1);
			this.pnlCompany.Size = new System.Drawing.Size(514, 41);
			this.pnlCompany.TabIndex = 57;
			this.pnlCompany.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.pnlCompany.UnderlineVisible = false;
			// 
			// labelabSpace5
			// 
			this.pnlCompany.SetHorizontalDock(this.labelabSpace5, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labelabSpace5.Location = new System.Drawing.Point(91, 1);
			this.labelabSpace5.Name = "labelabSpace5";
			this.labelabSpace5.Size = new System.Drawing.Size(12, 39);
			this.labelabSpace5.TabIndex = 32;
			this.labelabSpace5.Text = "\u3000";
			this.labelabSpace5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.pnlCompany.SetVerticalDock(this.labelabSpace5, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// labCompany
			// 
			this.labCompany.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.pnlCompany.SetHorizontalDock(this.labCompany, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.labCompany.Location = new System.Drawing.Point(1, 1);
			this.labCompany.Name = "labCompany";
			this.labCompany.Size = new System.Drawing.Size(90, 39);
			this.labCompany.TabIndex = 0;
			this.labCompany.Text = "||社名||";
			this.labCompany.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.pnlCompany.SetVerticalDock(this.labCompany, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// linerPanel2
			// 
			this.linerPanel2.Controls.Add(this.label1);
			this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
			this.linerPanel2.Location = new System.Drawing.Point(0, 0);
			this.linerPanel2.Name = "linerPanel2";
			this.linerPanel2.Padding = new System.Windows.Forms.Padding(1);
			this.linerPanel2.Size = new System.Drawing.Size(514, 53);
			this.linerPanel2.TabIndex = 3;
			this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
			this.linerPanel2.UnderlineVisible = false;
			// 
			// label1
			// 
			this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 11.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.linerPanel2.SetHorizontalDock(this.label1, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
			this.label1.Location = new System.Drawing.Point(1, 1);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(512, 51);
			this.label1.TabIndex = 0;
			this.label1.Text = "||Viewerログイン情報取得のために情報を入力してください。||";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.linerPanel2.SetVerticalDock(this.label1, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
			// 
			// btnOK
			// 
			this.btnOK.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnOK.BackgroundImage")));
			this.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.btnOK.BackgroundSize = 0;
			this.btnOK.DisabledImage = null;
			this.btnOK.Dock = System.Windows.Forms.DockStyle.Right;
			this.btnOK.EnabledImage = null;
			this.btnOK.FillColor = System.Drawing.Color.Transparent;
			this.btnOK.FillColor2 = System.Drawing.Color.Transparent;
			this.btnOK.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.btnOK.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Ok15;
			this.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.btnOK.Location = new System.Drawing.Point(272, 2);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(130, 36);
			this.btnOK.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.btnOK.TabIndex = 54;
			this.btnOK.Text = "OK";
			this.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.btnOK.UseVisualStyleBackColor = true;
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// button1
			// 
			this.button1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("button1.BackgroundImage")));
			this.button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
			this.button1.BackgroundSize = 0;
			this.button1.DisabledImage = null;
			this.button1.Dock = System.Windows.Forms.DockStyle.Right;
			this.button1.EnabledImage = null;
			this.button1.FillColor = System.Drawing.Color.Transparent;
			this.button1.FillColor2 = System.Drawing.Color.Transparent;
			this.button1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.button1.Image = global::Ralvero.VALVARIO.KMV.Properties.Resources.Cancel15;
			this.button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight;
			this.button1.Location = new System.Drawing.Point(402, 2);
			this.button1.Name = "button1";
			this.button1.Size = new System.Drawing.Size(130, 36);
			this.button1.Style = Ralvero.Common.UI.ButtonStyle.Normal;
			this.button1.TabIndex = 55;
			this.button1.Text = "||ソフト終了||";
			this.button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText;
			this.button1.UseVisualStyleBackColor = true;
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// editor
			// 
			this.editor.ConfigToCtl += new System.EventHandler(this.editor_ConfigToCtl);
			this.editor.CtlToConfig += new System.EventHandler(this.editor_CtlToConfig);
			this.editor.Validate += new System.EventHandler(this.editor_Validate);
			// 
			// txtCompany
			// 
			this.txtCompany.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.txtCompany.ForeColor = System.Drawing.Color.White;
			this.pnlCompany.SetHorizontalDock(this.txtCompany, Ralvero.Common.UI.LinerPanelHorizontalDock.Left);
			this.txtCompany.Location = new System.Drawing.Point(103, 7);
			this.txtCompany.Name = "txtCompany";
			this.txtCompany.ReadOnly = true;
			this.txtCompany.Size = new System.Drawing.Size(250, 26);
			this.txtCompany.TabIndex = 33;
			this.pnlCompany.SetVerticalDock(this.txtCompany, Ralvero.Common.UI.LinerPanelVerticalDock.Center);
			// 
			// AppConfigForm
			// 
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.AutoSize = true;
			this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
			this.ClientSize = new System.Drawing.Size(534, 466);
			this.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.MinimumSize = new System.Drawing.Size(550, 0);
			this.Name = "AppConfigForm";
			this.Text = "||ログイン情報入力||";
			this.Load += new System.EventHandler(this.AppCofigForm_Load);
			this.pnlMenu.ResumeLayout(false);
			this.pnlMain.ResumeLayout(false);
			this.pnlMain.PerformLayout();
			this.panelForm.ResumeLayout(false);
			this.pnlEMailMaster.ResumeLayout(false);
			this.pnlEMailMaster.PerformLayout();
			this.pnlEMail.ResumeLayout(false);
			this.pnlEMail.PerformLayout();
			this.pnlName.ResumeLayout(false);
			this.pnlName.PerformLayout();
			this.pnlDivision.ResumeLayout(false);
			this.pnlGroup.ResumeLayout(false);
			this.pnlDepartment.ResumeLayout(false);
			this.pnlPlace.ResumeLayout(false);
			this.pnlCompany.ResumeLayout(false);
			this.pnlCompany.PerformLayout();
			this.linerPanel2.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		private Ralvero.Common.UI.PanelEx panelForm;
		private Ralvero.Common.UI.LinerPanel pnlGroup;
		private System.Windows.Forms.ComboBox cboGroup;
		private System.Windows.Forms.Label labSpace1;
		private System.Windows.Forms.Label labGroup;
		private Ralvero.Common.UI.LinerPanel pnlDepartment;
		private System.Windows.Forms.ComboBox cboDepartment;
		private System.Windows.Forms.Label labSpace2;
		private System.Windows.Forms.Label labDepartment;
		private Ralvero.Common.UI.LinerPanel pnlPlace;
		private System.Windows.Forms.ComboBox cboPlace;
		private System.Windows.Forms.Label labSpace3;
		private System.Windows.Forms.Label labPlace;
		private Ralvero.Common.UI.LinerPanel pnlName;
		private System.Windows.Forms.TextBox txtName;
		private System.Windows.Forms.Label labelabSpace4;
		private System.Windows.Forms.Label labName;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton btnOK;
		private Ralvero.Common.UI.Editor editor;
		private Ralvero.VALVARIO.KMLib.Controls.KmButton button1;
		private Ralvero.Common.UI.LinerPanel linerPanel2;
		private System.Windows.Forms.Label label1;
		private Ralvero.Common.UI.LinerPanel pnlCompany;
		private System.Windows.Forms.Label labelabSpace5;
		private System.Windows.Forms.Label labCompany;
		private Ralvero.Common.UI.LinerPanel pnlDivision;
		private System.Windows.Forms.Label labelabSpace6;
		private System.Windows.Forms.Label lblDivision;
		private Ralvero.Common.UI.LinerPanel pnlEMail;
		private System.Windows.Forms.TextBox txtMailAddress;
		private System.Windows.Forms.Label labelabSpace7;
		private System.Windows.Forms.Label labMailAddress;
		private Ralvero.Common.UI.LinerPanel pnlEMailMaster;
		private System.Windows.Forms.TextBox txtMailAddressMaster;
		private System.Windows.Forms.Label labelabSpace8;
		private System.Windows.Forms.Label labMailAddressMaster;
		private System.Windows.Forms.Label lblDomain;
		private System.Windows.Forms.ComboBox cboDivision;
		private System.Windows.Forms.TextBox txtCompany;
		#endregion
	}
}
