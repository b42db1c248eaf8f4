/*
 * A filter page of the learning sequence where the user picks a target tool, which operation types
 * to include, and whether to exclude delayed data. The constructor builds the designer layout,
 * then replaces its placeholder texts with strings from the "ToolPage" resource table. Flow ties
 * each panel's visibility to a Config support flag and maps the radio buttons and BoolBox to and
 * from Config. Control events and the tool button report changes through OnCtlChange.
 */
using System;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using static Ralvero.VALVARIO.AbnormalDetectionAiPlugin.ViewerPlugin;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin.Pages
{
    internal partial class FilterPage : LearningPageBase
    {
        public FilterPage()
        {
            this.InitializeComponent();
            Gui.Init( this );

            // Resource numbers are matched to controls by position, so keep these in step with the
            // "ToolPage" string table.
            btnTool.Text = ResStr( 1 );
            label3.Text = ResStr( 2 );
            rdoCutOnly.Text = ResStr( 4 );
            rdoIncludeFastFeed.Text = ResStr( 5 );
            label1.Text = ResStr( 6 );
            label2.Text = ResStr( 7 );
            blnExcludeDelay.FalseText = ResStr( 8 );
            blnExcludeDelay.TrueText = ResStr( 9 );
            label4.Text = ResStr( 10 );
            rdoIncludeAll.Text = ResStr( 11 );
        }

        public override bool CanUsePrevButton
        {
            get { return true; }
        }

        public override bool CanUseNextButton
        {
            get { return true; }
        }

        public override void GoForward()
        {
            // Pushes the current control state through OnCtlChange before leaving the page.
            this.OnCtlChange( true );
            this.NavigateNext();
        }

        protected override EditorFlow<LearningSeq> Flow
        {
            get
            {
                var flow = new EditorFlow<LearningSeq>( this.Seq );
                // The tool row is hidden in test-only mode even when tool numbers are supported.
                flow.Add( () => pnlTool.Visible = !this.Config.IsTestOnly && this.Config.ToolNoSupport );
                flow.Add( () => lblTool.Text = this.Seq.ToolText );

                flow.Add( () => pnlOperationTypeSelect.Visible = Config.OperationTypeSelectSupport );
                flow.AddConfigToCtl( () =>
                {
                    // IncludeAllOperationType overrides IncludeFastFeed, so IncludeFastFeed=true
                    // with IncludeAll=true checks only rdoIncludeAll.
                    rdoCutOnly.Checked = !Config.IncludeFastFeed && !Config.IncludeAllOperationType;
                    rdoIncludeFastFeed.Checked = Config.IncludeFastFeed && !Config.IncludeAllOperationType;
                    rdoIncludeAll.Checked = Config.IncludeAllOperationType;
                } );
                flow.AddCtlToConfig( () =>
                {
                    // Choosing rdoIncludeAll sets both flags true, and loading those flags back
                    // selects rdoIncludeAll again.
                    Config.IncludeFastFeed = rdoIncludeFastFeed.Checked || rdoIncludeAll.Checked;
                    Config.IncludeAllOperationType = rdoIncludeAll.Checked;
                } );

                flow.Add( () => pnlExcludeDelay.Visible = Config.ExcludeDelaySupport );
                flow.Add( this.blnExcludeDelay, x => x.Config.ExcludeDelayValue );
                return flow;
            }
        }

        private void btnTool_Click( object sender, EventArgs e )
        {
            this.Seq.SelectTool( this );
            this.OnCtlChange( false );
        }

        private void ctl_CtlChange( object sender, EventArgs e )
        {
            this.OnCtlChange( true );
        }

        static string ResStr( int no )
        {
            return ViewerPlugin.ResStr.Get( "ToolPage", no );
        }
    }
}
