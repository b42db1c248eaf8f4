/*
 * Placeholder result page with no content of its own. It reports itself as step 0 with no sub
 * steps and keeps both the previous and next buttons disabled.
 */
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib.Controls;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal class EmptyPage : ResultPageBase
    {
        public EmptyPage()
        {
            // Controls are built first so that Gui.Init runs on the finished layout.
            InitializeComponent();
            Gui.Init(this);
        }

        public override bool CanUseStep => true;

        public override int StepNo => 0;

        public override bool CanUseSubStep => false;

        public override bool CanUsePrevButton => false;

        public override bool CanUseNextButton => false;

        #region デザイナコード

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary> 
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を 
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.Size = new System.Drawing.Size(1100, 600);
            this.pnlMain.TabIndex = 1;
            // 
            // EmptyPage
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Name = "EmptyPage";
            this.Size = new System.Drawing.Size(1200, 600);
            this.ResumeLayout(false);

        }

        #endregion

        /// <summary>
        /// InitializeComponent never assigns this, so it stays null and Dispose skips it.
        /// </summary>
        private System.ComponentModel.IContainer components;

        #endregion
    }
}
