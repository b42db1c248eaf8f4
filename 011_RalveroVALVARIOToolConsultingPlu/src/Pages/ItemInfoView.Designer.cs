namespace Ralvero.VALVARIO.ToolConsultingPlugin.Pages
{
    partial class ItemInfoView
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            this.pnlArrow1 = new System.Windows.Forms.Panel();
            this.curretInfoView = new CurretInfoView();
            this.proposalInfoView = new ProposalInfoView();
            this.pnlArrow2 = new System.Windows.Forms.Panel();
            this.trialInfoView = new TrialInfoView();
            this.pnlInner = new System.Windows.Forms.Panel();
            this.pnlInner.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlArrow1
            // 
            this.pnlArrow1.BackgroundImage = global::Ralvero.VALVARIO.ToolConsultingPlugin.Properties.Resources.ArrowRight24Blue;
            this.pnlArrow1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.pnlArrow1.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlArrow1.Location = new System.Drawing.Point(1230, 0);
            this.pnlArrow1.Name = "pnlArrow1";
            this.pnlArrow1.Size = new System.Drawing.Size(40, 270);
            this.pnlArrow1.TabIndex = 3;
            // 
            // curretInfoView
            // 
            this.curretInfoView.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.curretInfoView.Dock = System.Windows.Forms.DockStyle.Left;
            this.curretInfoView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.curretInfoView.Location = new System.Drawing.Point(0, 0);
            this.curretInfoView.MaximumSize = new System.Drawing.Size(1230, 10000);
            this.curretInfoView.MinimumSize = new System.Drawing.Size(1230, 0);
            this.curretInfoView.Name = "curretInfoView";
            this.curretInfoView.Size = new System.Drawing.Size(1230, 270);
            this.curretInfoView.TabIndex = 0;
            // 
            // proposalInfoView
            // 
            this.proposalInfoView.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.proposalInfoView.Dock = System.Windows.Forms.DockStyle.Left;
            this.proposalInfoView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.proposalInfoView.Location = new System.Drawing.Point(1270, 0);
            this.proposalInfoView.MaximumSize = new System.Drawing.Size(1002, 10000);
            this.proposalInfoView.MinimumSize = new System.Drawing.Size(1002, 0);
            this.proposalInfoView.Name = "proposalInfoView";
            this.proposalInfoView.Size = new System.Drawing.Size(1002, 270);
            this.proposalInfoView.TabIndex = 4;
            // 
            // pnlArrow2
            // 
            this.pnlArrow2.BackgroundImage = global::Ralvero.VALVARIO.ToolConsultingPlugin.Properties.Resources.ArrowRight24Blue;
            this.pnlArrow2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
            this.pnlArrow2.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlArrow2.Location = new System.Drawing.Point(2272, 0);
            this.pnlArrow2.Name = "pnlArrow2";
            this.pnlArrow2.Size = new System.Drawing.Size(40, 270);
            this.pnlArrow2.TabIndex = 5;
            // 
            // trialInfoView
            // 
            this.trialInfoView.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.trialInfoView.Dock = System.Windows.Forms.DockStyle.Left;
            this.trialInfoView.Font = new System.Drawing.Font("MS UI Gothic", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.trialInfoView.Location = new System.Drawing.Point(2312, 0);
            this.trialInfoView.MaximumSize = new System.Drawing.Size(280, 10000);
            this.trialInfoView.MinimumSize = new System.Drawing.Size(280, 0);
            this.trialInfoView.Name = "trialInfoView";
            this.trialInfoView.Size = new System.Drawing.Size(280, 270);
            this.trialInfoView.TabIndex = 6;
            // 
            // pnlInner
            // 
            this.pnlInner.AutoSize = true;
            this.pnlInner.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlInner.Controls.Add(this.trialInfoView);
            this.pnlInner.Controls.Add(this.pnlArrow2);
            this.pnlInner.Controls.Add(this.proposalInfoView);
            this.pnlInner.Controls.Add(this.pnlArrow1);
            this.pnlInner.Controls.Add(this.curretInfoView);
            this.pnlInner.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlInner.Location = new System.Drawing.Point(0, 0);
            this.pnlInner.Name = "pnlInner";
            this.pnlInner.Size = new System.Drawing.Size(2592, 270);
            this.pnlInner.TabIndex = 7;
            // 
            // ItemInfoView
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.pnlInner);
            this.Name = "ItemInfoView";
            this.Size = new System.Drawing.Size(2700, 270);
            this.Load += new System.EventHandler(this.ItemInfoView_Load);
            this.pnlInner.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private CurretInfoView curretInfoView;
        private System.Windows.Forms.Panel pnlArrow1;
        private ProposalInfoView proposalInfoView;
        private System.Windows.Forms.Panel pnlArrow2;
        private TrialInfoView trialInfoView;
        private System.Windows.Forms.Panel pnlInner;
    }
}
