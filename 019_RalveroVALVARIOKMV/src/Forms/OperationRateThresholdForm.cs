/*
 * Dialog for editing operation-rate thresholds that also records whether the result differs from
 * the server defaults. ShowDialog is the entry point: it fills the form's ServerThresholds from
 * OperationRateThresholdMixIn. When the form loads, the editor starts from either the server
 * values or the locally stored ones, and a copy is kept in OldThresholds. Only an OK result writes
 * the UseLocalConfig flag and the edited thresholds into both Program.Config and
 * Program.EditedConfig.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.OperationRates;
using static Ralvero.VALVARIO.KMV.Program;
using GalleVio;
using GalleVio.AzureDb;
using GalleVio.OperationRates;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public class OperationRateThresholdForm : KMLib.OperationRates.OperationRateThresholdForm
    {
        IContainer components = null;
       
        public OperationRateThresholdForm()
        {
            InitializeComponent();

            base.IsViewer = true;

            // Set after InitializeComponent so the resource string replaces the designer's
            // placeholder title.
            Text = ResStr(1);
        }
        
        protected override void LoadInner()
        {
            if (Program.Config.OperationRate.UseLocalConfig.Not())
            {
                // With local config off, the editor starts from the server defaults; otherwise it
                // starts from the previously saved local thresholds.
                CopyThresholds(ServerThresholds, Thresholds);
            }
            else
            {
                CopyThresholds(Program.Config.OperationRate.LocalThresholds, Thresholds);
            }
            // The snapshot must be taken after Thresholds is filled, so that it matches the values
            // the editor shows.
            CopyThresholds(Thresholds, OldThresholds);
            editor.Update();
        }

        protected override void BtnWriteClickInner()
        {
            // Setting DialogResult on a modal form closes it, and ShowDialogAndDispose then
            // reports OK.
            DialogResult = DialogResult.OK;
        }

        public static bool ShowDialog()
        {
            OperationRateThresholdForm form = new OperationRateThresholdForm();

            // サーバサイドのデフォルト値を表示させる
            Dictionary<OperationRateValueType, OperationRateThreshold> serverThresholds =
                    OperationRateThresholdMixIn.ServerThresholds;
            form.ServerThresholds.Initialize(
                serverThresholds.Keys.ToList(),
                x => serverThresholds[x].CloneAndCast());

            // Cancelling or closing the dialog returns here and leaves both configs untouched.
            if (form.ShowDialogAndDispose().IsNotOk()) return false;

            // ローカル設定を使用するかどうか。
            Program.EditedConfig.OperationRate.UseLocalConfig = Program.Config.OperationRate.UseLocalConfig
                    = form.ConfigChangedFromServer();

            Dictionary<OperationRateValueType, OperationRateThreshold> thresholds =
                    form.GetEditedConfig();

            // Each config gets its own Clone() of every threshold, rather than both holding the
            // same returned objects.
            Program.Config.OperationRate.LocalThresholds.Initialize(
                thresholds.Keys.ToList(),
                x => thresholds[x].Clone() as OperationRateThreshold);
            Program.EditedConfig.OperationRate.LocalThresholds.Initialize(
                thresholds.Keys.ToList(),
                x => thresholds[x].Clone() as OperationRateThreshold);

            return true;
        }

        static string ResStr(int no)
        {
            return Program.ResStr.Get("OperationRateSettingForm", no);
        }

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
            SuspendLayout();
            // 
            // OperationRateThresholdForm
            // 
            AutoScaleDimensions = new SizeF(9F, 16F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(684, 461);
            Name = "OperationRateThresholdForm";
            Text = "||色設定||";
            ResumeLayout(false);

        }
    }
}
