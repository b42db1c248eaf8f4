/*
 * Read-only window that shows a set of tools in a ToolsEditor and exports one path's tools to a
 * file through an Excel step. Callers set DisplayTools, McInfo, ToolInfos and PathNo, then call
 * Initialize, which puts a new Tools filled by CopyFrom into the editor, so the editor works on
 * its own object. The load handler wires the export delegate and records the window state.
 * SizeChanged keeps that record current so RestoreMinimizedWindow can bring back the last state
 * that was not minimized.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using GalleVio;
using System;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
    public partial class ToolsViewForm : KmDialogBase, IUserOperationInfo
    {
        public ToolsViewForm()
        {
            InitializeComponent();
            // In design mode the constructor stops after InitializeComponent, leaving the designer
            // texts and skipping the font and Gui setup.
            if (Program.IsDesignMode)
            {
                return;
            }
            this.ChangeFont();
            Gui.Init(this);
            btnClose.Text = ResStr(1);
            Text = ResStr(2);
        }

        /// <summary>
        /// Last window state other than Minimized; RestoreMinimizedWindow returns the window to it.
        /// </summary>
        private FormWindowState BefState { get; set; }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public Tools DisplayTools { get; set; }

        [System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)]
        public MachineInfo McInfo { get; set; }

        /// <summary>工具情報</summary>
        public ToolInfos ToolInfos { get; set; } = new ToolInfos();

        /// <summary>
        /// Write-only; the value goes straight to the editor's PathNo.
        /// </summary>
        public int PathNo { set { toolsEditor.PathNo = value; } }

        #region IUserOperationInfo メンバ

        public string OperationFormName
        {
            get
            {
                return "||工具一覧||";
            }
        }

        #endregion IUserOperationInfo メンバ

        private void btnClose_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>フォームを開く前の初期化処理</summary>
        /// <remarks>フォームにコンストラクタで設定したり、ShowDialog などで
        /// 行うと、万が一のエラーで開かない時の復旧処理が複雑になるので、
        /// Show***メソッドを使用して初期化する。</remarks>
        public void Initialize()
        {
            toolsEditor.ViewOnlyMode = true;
            toolsEditor.CurrentTools = new Tools();
            // DisplayTools, McInfo and ToolInfos must be set before this call, since they are read
            // here to set up the editor.
            toolsEditor.CurrentTools.CopyFrom(DisplayTools);
            toolsEditor.McInfo = McInfo;
            toolsEditor.Initialize(ToolInfos);
        }

        private static string ResStr(int no)
        {
            return Program.ResStr.Get(nameof(ToolsViewForm), no);
        }

        public void RestoreMinimizedWindow()
        {
            if (WindowState == FormWindowState.Minimized)
            {
                WindowState = BefState;
            }
        }

        public void ToolExportDele(string filePath, Tools tools, int pathIndex)
        {
            Skin.Progress(ResStr(8), () =>
            {
                // Takes the tools of pathIndex, builds the Excel form with ToolInfos and exports
                // it with the editor's McInfo; a false result is passed to Program.ThrowException
                // inside the Skin.Progress action.
                if (tools.GetPathTools(pathIndex).Excel(ToolInfos).Export(filePath, toolsEditor.McInfo).Not())
                {
                    Program.ThrowException();
                    return;
                }
            });
        }

        private void ToolsViewForm_Activated(object sender, EventArgs e)
        {
        }

        private void ToolsViewForm_FormClosing(object sender, FormClosingEventArgs e)
        {
        }

        private void ToolsViewForm_Load(object sender, EventArgs e)
        {
            toolsEditor.ToolExportDelegate = ToolExportDele;
            // A form that opens minimized records Normal, so a later restore never sets the state
            // back to Minimized.
            if (WindowState == FormWindowState.Minimized)
            {
                BefState = FormWindowState.Normal;
            }
            else
            {
                BefState = WindowState;
            }
        }

        private void ToolsViewForm_SizeChanged(object sender, EventArgs e)
        {
            // Minimizing is not recorded, so BefState keeps the state the window had before it was
            // minimized.
            if (WindowState != FormWindowState.Minimized)
            {
                BefState = WindowState;
            }
        }
    }
}
