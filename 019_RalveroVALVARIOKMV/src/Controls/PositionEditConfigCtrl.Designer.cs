namespace Ralvero.VALVARIO.KMV.Controls
{
    partial class PositionEditConfigCtrl
    {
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PositionEditConfigCtrl));
            this.panel3 = new System.Windows.Forms.Panel();
            this.map = new Ralvero.VALVARIO.KMLib.Controls.KmMapView();
            this.linerPanel2 = new Ralvero.Common.UI.LinerPanel();
            this.lblName = new System.Windows.Forms.Label();
            this.btnSelect = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel2 = new System.Windows.Forms.Panel();
            this.btnResetPinPosition = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnMoveMapCenter = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnDelete = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnUpdate = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.btnPanToPin = new Ralvero.VALVARIO.KMLib.Controls.KmButton();
            this.panel3.SuspendLayout();
            this.linerPanel2.SuspendLayout();
            this.panel2.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.SystemColors.Control;
            this.panel3.Controls.Add(this.map);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel3.Location = new System.Drawing.Point(0, 50);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(854, 445);
            this.panel3.TabIndex = 11;
            // 
            // map
            // 
            this.map.Dock = System.Windows.Forms.DockStyle.Fill;
            this.map.Location = new System.Drawing.Point(0, 0);
            this.map.MapType = Ralvero.VALVARIO.KMLib.Controls.MapType.Roadmap;
            this.map.Margin = new System.Windows.Forms.Padding(4, 5, 4, 5);
            this.map.Name = "map";
            this.map.Size = new System.Drawing.Size(854, 445);
            this.map.TabIndex = 12;
            // 
            // linerPanel2
            // 
            this.linerPanel2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.linerPanel2.Controls.Add(this.lblName);
            this.linerPanel2.Controls.Add(this.btnSelect);
            this.linerPanel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.linerPanel2.Header.FontSize = 0F;
            this.linerPanel2.Header.ForeColor = System.Drawing.SystemColors.ControlText;
            this.linerPanel2.Header.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.linerPanel2.Header.Text = "";
            this.linerPanel2.Header.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.Header.Visible = false;
            this.linerPanel2.Header.Width = 150;
            this.linerPanel2.Location = new System.Drawing.Point(0, 0);
            this.linerPanel2.Name = "linerPanel2";
            this.linerPanel2.Padding = new System.Windows.Forms.Padding(2);
            this.linerPanel2.Size = new System.Drawing.Size(854, 50);
            this.linerPanel2.TabIndex = 13;
            this.linerPanel2.UnderlineColor = System.Drawing.SystemColors.ControlDark;
            this.linerPanel2.UnderlineVisible = false;
            // 
            // lblName
            // 
            this.linerPanel2.SetHorizontalDock(this.lblName, Ralvero.Common.UI.LinerPanelHorizontalDock.Fill);
            this.lblName.Location = new System.Drawing.Point(2, 2);
            this.lblName.Name = "lblName";
            this.lblName.Padding = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.lblName.Size = new System.Drawing.Size(735, 46);
            this.lblName.TabIndex = 1;
            this.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.linerPanel2.SetVerticalDock(this.lblName, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            // 
            // btnSelect
            // 
            this.btnSelect.AutoSize = true;
            this.btnSelect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.btnSelect.BackColor = System.Drawing.SystemColors.Control;
            this.btnSelect.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnSelect.BackgroundImage")));
            this.btnSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnSelect.BackgroundSize = 0;
            this.btnSelect.DisabledImage = null;
            this.btnSelect.EnabledImage = null;
            this.btnSelect.FillColor = System.Drawing.Color.Transparent;
            this.btnSelect.FillColor2 = System.Drawing.Color.Transparent;
            this.btnSelect.FlatAppearance.BorderSize = 0;
            this.btnSelect.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.linerPanel2.SetHorizontalDock(this.btnSelect, Ralvero.Common.UI.LinerPanelHorizontalDock.Right);
            this.btnSelect.Location = new System.Drawing.Point(737, 2);
            this.btnSelect.Name = "btnSelect";
            this.btnSelect.Padding = new System.Windows.Forms.Padding(6);
            this.btnSelect.Size = new System.Drawing.Size(115, 46);
            this.btnSelect.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnSelect.TabIndex = 0;
            this.btnSelect.Text = "||設備選択||";
            this.btnSelect.UseVisualStyleBackColor = true;
            this.linerPanel2.SetVerticalDock(this.btnSelect, Ralvero.Common.UI.LinerPanelVerticalDock.Fill);
            this.btnSelect.Click += new System.EventHandler(this.btnSelect_Click);
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.panel2.Controls.Add(this.btnResetPinPosition);
            this.panel2.Controls.Add(this.btnMoveMapCenter);
            this.panel2.Controls.Add(this.btnDelete);
            this.panel2.Controls.Add(this.btnUpdate);
            this.panel2.Controls.Add(this.btnPanToPin);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel2.Location = new System.Drawing.Point(0, 495);
            this.panel2.Name = "panel2";
            this.panel2.Padding = new System.Windows.Forms.Padding(2);
            this.panel2.Size = new System.Drawing.Size(854, 43);
            this.panel2.TabIndex = 15;
            // 
            // btnResetPinPosition
            // 
            this.btnResetPinPosition.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnResetPinPosition.BackgroundImage")));
            this.btnResetPinPosition.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnResetPinPosition.BackgroundSize = 0;
            this.btnResetPinPosition.DisabledImage = null;
            this.btnResetPinPosition.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnResetPinPosition.EnabledImage = null;
            this.btnResetPinPosition.FillColor = System.Drawing.Color.Transparent;
            this.btnResetPinPosition.FillColor2 = System.Drawing.Color.Transparent;
            this.btnResetPinPosition.Location = new System.Drawing.Point(302, 2);
            this.btnResetPinPosition.Name = "btnResetPinPosition";
            this.btnResetPinPosition.Size = new System.Drawing.Size(150, 39);
            this.btnResetPinPosition.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnResetPinPosition.TabIndex = 2;
            this.btnResetPinPosition.Text = "||リセット||";
            this.btnResetPinPosition.UseVisualStyleBackColor = true;
            this.btnResetPinPosition.Click += new System.EventHandler(this.btnResetPinPosition_Click);
            // 
            // btnMoveMapCenter
            // 
            this.btnMoveMapCenter.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnMoveMapCenter.BackgroundImage")));
            this.btnMoveMapCenter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnMoveMapCenter.BackgroundSize = 0;
            this.btnMoveMapCenter.DisabledImage = null;
            this.btnMoveMapCenter.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnMoveMapCenter.EnabledImage = null;
            this.btnMoveMapCenter.FillColor = System.Drawing.Color.Transparent;
            this.btnMoveMapCenter.FillColor2 = System.Drawing.Color.Transparent;
            this.btnMoveMapCenter.Location = new System.Drawing.Point(152, 2);
            this.btnMoveMapCenter.Name = "btnMoveMapCenter";
            this.btnMoveMapCenter.Size = new System.Drawing.Size(150, 39);
            this.btnMoveMapCenter.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnMoveMapCenter.TabIndex = 1;
            this.btnMoveMapCenter.Text = "||地図中心に配置||";
            this.btnMoveMapCenter.UseVisualStyleBackColor = true;
            this.btnMoveMapCenter.Click += new System.EventHandler(this.btnMoveMapCenter_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnDelete.BackgroundImage")));
            this.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnDelete.BackgroundSize = 0;
            this.btnDelete.DisabledImage = null;
            this.btnDelete.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnDelete.EnabledImage = null;
            this.btnDelete.FillColor = System.Drawing.Color.Transparent;
            this.btnDelete.FillColor2 = System.Drawing.Color.Transparent;
            this.btnDelete.Location = new System.Drawing.Point(552, 2);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.Size = new System.Drawing.Size(150, 39);
            this.btnDelete.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnDelete.TabIndex = 0;
            this.btnDelete.Text = "||削除||";
            this.btnDelete.UseVisualStyleBackColor = true;
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnUpdate
            // 
            this.btnUpdate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnUpdate.BackgroundImage")));
            this.btnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnUpdate.BackgroundSize = 0;
            this.btnUpdate.DisabledImage = null;
            this.btnUpdate.Dock = System.Windows.Forms.DockStyle.Right;
            this.btnUpdate.EnabledImage = null;
            this.btnUpdate.FillColor = System.Drawing.Color.Transparent;
            this.btnUpdate.FillColor2 = System.Drawing.Color.Transparent;
            this.btnUpdate.Location = new System.Drawing.Point(702, 2);
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.Size = new System.Drawing.Size(150, 39);
            this.btnUpdate.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnUpdate.TabIndex = 1;
            this.btnUpdate.Text = "||登録||";
            this.btnUpdate.UseVisualStyleBackColor = true;
            this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
            // 
            // btnPanToPin
            // 
            this.btnPanToPin.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnPanToPin.BackgroundImage")));
            this.btnPanToPin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.btnPanToPin.BackgroundSize = 0;
            this.btnPanToPin.DisabledImage = null;
            this.btnPanToPin.Dock = System.Windows.Forms.DockStyle.Left;
            this.btnPanToPin.EnabledImage = null;
            this.btnPanToPin.FillColor = System.Drawing.Color.Transparent;
            this.btnPanToPin.FillColor2 = System.Drawing.Color.Transparent;
            this.btnPanToPin.Location = new System.Drawing.Point(2, 2);
            this.btnPanToPin.Name = "btnPanToPin";
            this.btnPanToPin.Size = new System.Drawing.Size(150, 39);
            this.btnPanToPin.Style = Ralvero.Common.UI.ButtonStyle.Normal;
            this.btnPanToPin.TabIndex = 0;
            this.btnPanToPin.Text = "||ピン位置に移動||";
            this.btnPanToPin.UseVisualStyleBackColor = true;
            this.btnPanToPin.Click += new System.EventHandler(this.btnPanToPin_Click);
            // 
            // PositionEditConfigCtrl
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.panel2);
            this.Controls.Add(this.linerPanel2);
            this.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.Name = "PositionEditConfigCtrl";
            this.Size = new System.Drawing.Size(854, 538);
            this.Load += new System.EventHandler(this.PositionEditConfigCtrl_Load);
            this.panel3.ResumeLayout(false);
            this.linerPanel2.ResumeLayout(false);
            this.linerPanel2.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Panel panel3;
        private Ralvero.Common.UI.LinerPanel linerPanel2;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnSelect;
        private System.Windows.Forms.Panel panel2;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnResetPinPosition;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnMoveMapCenter;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnDelete;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnUpdate;
        private Ralvero.VALVARIO.KMLib.Controls.KmButton btnPanToPin;
        private System.Windows.Forms.Label lblName;
        private Ralvero.VALVARIO.KMLib.Controls.KmMapView map;
    }
}
