/*
 * Hosts the editing wizard: a step-label strip docked on top and a navigation frame filling the
 * rest. Each Navigated event of the frame calls Draw, which maps the page now shown to a step
 * number from 1 to 3 on the labels. Navigate starts the wizard at the first page for an edit type
 * and then steps forward through the pages until the page type for that edit type is reached. The
 * EditSeq given to the constructor is passed to every page, so all pages share one edit state.
 */
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.ViewerPluginBase;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Windows.Forms.Integration;
using Ralvero.Common.UI;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    internal sealed class EditCtrl : UserControl
    {
        private readonly EditSeq _editSeq;
        private System.ComponentModel.IContainer components;
        private NavigationFrame navigationFrame;
        private ElementHost elementHost1;
        private HStepLabels2 hStepLabels2;

        public EditCtrl(EditSeq editSeq)
        {
            InitializeComponent();
            if (Program.IsDesignMode)
                return;
            this.ChangeFont();
            Gui.Init(this);
            _editSeq = editSeq;
            // Three step names are shown, matching the numbers 1 to 3 that Draw assigns.
            hStepLabels2.Names = new List<string> { ResStr(1), ResStr(2), ResStr(3) };
            hStepLabels2.MaxNo = 3;
            BackColor = Gui.DarkBackColor;
        }

        /// <summary>
        /// Navigates to the first page for the type, then advances toward the target page. While
        /// the temporary handler is attached, each Navigated event compares the current page with
        /// the target type and calls GoForward if they differ. If that call navigates again, the
        /// check repeats. For PathSelect, the first page is ProcessSelectPage and one step forward
        /// reaches PathSelectPage. The handler is removed in finally, so later navigation by the
        /// user is not advanced automatically. Exceptions are shown in a message box.
        /// </summary>
        public void Navigate(EditType type)
        {
            var targetPageType = type.GetTargetPageType();
            void onNavigated(object sender, EventArgs e)
            {
                var page = navigationFrame.CurrentPage as KmNavigationPage;
                if (page.GetType() != targetPageType)
                    page.GoForward();
            }

            try
            {
                navigationFrame.Navigated += onNavigated;
                navigationFrame.Navigate(type.CreateFirstPage(_editSeq));
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
            finally
            {
                navigationFrame.Navigated -= onNavigated;
            }
        }

        public void Draw()
        {
            // The sampling and threshold pages share step 3. Any other page type throws.
            hStepLabels2.No = navigationFrame.CurrentPage switch
            {
                ProcessSelectPage _ => 1,
                PathSelectPage _ => 2,
                SamplingSettingPage _ => 3,
                ThresholdSettingPage _ => 3,
                _ => throw new NotSupportedException()
            };
        }

        private void navigationFrame_Navigated(object sender, EventArgs e)
        {
            Draw();
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get("EditCtrl", no);

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.navigationFrame = new NavigationFrame();
            this.elementHost1 = new ElementHost();
            this.hStepLabels2 = new HStepLabels2();
            this.SuspendLayout();
            this.navigationFrame.Dock = DockStyle.Fill;
            this.navigationFrame.Location = new System.Drawing.Point(0, 45);
            this.navigationFrame.Name = "navigationFrame";
            this.navigationFrame.Size = new System.Drawing.Size(939, 617);
            this.navigationFrame.TabIndex = 0;
            this.navigationFrame.Navigated += new EventHandler(this.navigationFrame_Navigated);
            this.elementHost1.Dock = DockStyle.Top;
            this.elementHost1.Location = new System.Drawing.Point(0, 0);
            this.elementHost1.Name = "elementHost1";
            this.elementHost1.Size = new System.Drawing.Size(939, 45);
            this.elementHost1.TabIndex = 1;
            this.elementHost1.Text = "hStepLabels2";
            this.elementHost1.Child = this.hStepLabels2;
            this.AutoScaleMode = AutoScaleMode.None;
            this.Controls.Add(this.navigationFrame);
            this.Controls.Add(this.elementHost1);
            this.Name = "EditCtrl";
            this.Size = new System.Drawing.Size(939, 662);
            this.ResumeLayout(false);
        }
    }
}
