/*
 * Shows a spindle torque characteristic as a two-column table (revolution, torque) beside a graph,
 * both rebuilt from AxisCharas by UpdateContents whenever graph-only mode, edit mode or the
 * displayed unit changes. In edit mode the table becomes writable and is padded with empty rows.
 * Each cell change is written back into AxisCharas.Charas, validated, and then the whole view is
 * redrawn from the model. DrawGraphics renders the visible caption and the panel's graph and table
 * into a caller-supplied bitmap for printing, switching the caption to black on white while it is
 * drawn. CaptionText and AxisCharas take effect only on the next UpdateContents.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Configs;
using Ralvero.VALVARIO.KMLib.Controls;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace Ralvero.VALVARIO.KMV.Controls
{
    /// <summary>
    /// 主軸回転特性グラフコントローラ
    /// </summary>
    public partial class TorqueGraphCtrl : UserControl
    {
        /// <summary>
        /// キャプション
        /// </summary>
        public string CaptionText { get; set; }

        /// <summary>
        /// キャプションの表示状態
        /// </summary>
        public bool VisibleCaption
        {
            get
            {
                return caption1.Visible;
            }
            set
            {
                caption1.Visible = value;
            }
        }

        /// <summary>
        /// 特性情報
        /// </summary>
        public AxisTorqueChara AxisCharas { get; set; }

        /// <summary>
        /// グラフだけ表示するか
        /// </summary>
        private bool _isGraphOnly = false;
        public bool IsGraphOnly
        {
            get { return _isGraphOnly; }
            set { Property.Set(ref _isGraphOnly, value, UpdateContents); }
        }

        /// <summary>
        /// 編集モード
        /// </summary>
        private bool _isEditMode = false;
        public bool IsEditMode
        {
            get { return _isEditMode; }
            set { Property.Set(ref _isEditMode, value, UpdateContents); }
        }

        /// <summary>編集モード状態での行数</summary>
        private const int RowNumWhenEditMode = 20;

        /// <summary>単位がキロ重であるか</summary>
        bool _unitIsKgf = false;

        /// <summary>
        /// 印刷用のベースコントロールリスト
        /// </summary>
        private List<Control> BaseCtrl { get { return new List<Control> { caption1, lpTorqueChara }; } }

        public TorqueGraphCtrl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 表示内容を更新する
        /// </summary>
        public void UpdateContents()
        {
            // The table is hidden in graph-only mode. DrawChara sets this again at its end, but
            // only when AxisCharas is not null.
            dgvTorqueChara.Visible = IsGraphOnly.Not();

            // EditOnEnter starts editing as soon as a cell gets focus. Outside edit mode the grid
            // is read-only and keeps the keystroke/F2 behaviour.
            if (_isEditMode)
            {
                dgvTorqueChara.ReadOnly = false;
                dgvTorqueChara.EditMode = DataGridViewEditMode.EditOnEnter;
            }
            else
            {
                dgvTorqueChara.ReadOnly = true;
                dgvTorqueChara.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2;
            }

            //キャプション
            caption1.Text = CaptionText;

            //テーブルヘッダ
            clmMainAxisRev.HeaderText = ResStr(1);
            // Resource 3 is the kgf header text and resource 4 the other unit's, so the header
            // follows _unitIsKgf on every update.
            clmTorque.HeaderText = _unitIsKgf ? ResStr(3) : ResStr(4);

            // With no AxisCharas, headers and modes still update, but the rows and graph keep
            // whatever was drawn before.
            if (AxisCharas != null)
            {
                // テーブルとグラフ
                DrawChara(dgvTorqueChara, trGraph, AxisCharas.Charas);
            }
        }

        private void dgvTorqueChara_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Ignores events whose indices fall outside the grid, such as header cells that report
            // -1.
            if (e.RowIndex < 0 || e.RowIndex >= dgvTorqueChara.RowCount || e.ColumnIndex < 0 || e.ColumnIndex >= dgvTorqueChara.ColumnCount)
            {
                return;
            }
            // A blank cell removes that row's whole entry, both revolution and torque. A blank in
            // a padding row past the last entry removes nothing, but the model is still validated
            // and redrawn.
            if (dgvTorqueChara[e.ColumnIndex, e.RowIndex].GetValue<string>().IsNullOrWhiteSpace())
            {
                //空の場合はその行を削除する
                if (e.RowIndex < AxisCharas.Charas.Count)
                {
                    AxisCharas.Charas.RemoveAt(e.RowIndex);
                }
            }
            else
            {
                bool isMainAxisRevEdited = e.ColumnIndex == 0;
                bool isTorqueEdited = e.ColumnIndex == 1;
                int rowIndex = e.RowIndex;

                // A value typed into a padding row appends a new entry at the end of the list, not
                // at the typed row. For example, with 3 entries, typing in row 15 creates entry 3,
                // and the redraw shows it in row 3.
                if(e.RowIndex >= AxisCharas.Charas.Count)
                {   //新規の場合
                    AxisCharas.Charas.Add(new TorqueChara());
                    rowIndex = AxisCharas.Charas.LastIndex();
                }
                double newValue = dgvTorqueChara[e.ColumnIndex, e.RowIndex].GetValue<double>(0);
                if (isMainAxisRevEdited)
                {
                    AxisCharas.Charas[rowIndex].MainAxisRev = newValue.ToInt();
                }
                if (isTorqueEdited)
                {
                    // Torque is stored unscaled. When kgf is shown, the typed value is multiplied
                    // by TorqueChara.G, and DrawChara divides by G again. So typing 2 stores 2×G
                    // and displays 2 after the redraw.
                    AxisCharas.Charas[rowIndex].Torque = newValue * (_unitIsKgf ? TorqueChara.G : 1);
                }
            }

            // The redraw rebuilds every row from the model, so the table always shows the
            // validated list after each edit.
            AxisCharas.Validate();
            UpdateContents();
        }

        /// <summary>
        /// テーブルとグラフ描画
        /// </summary>
        /// <param name="view"></param>
        /// <param name="graph"></param>
        /// <param name="charas"></param>
        private void DrawChara(DataGridView view, TorqueRevGraph graph, List<TorqueChara> charas)
        {
            // Sizing the grid to the entry count first guarantees that every index written below
            // exists, and drops rows left over from a longer earlier list.
            view.RowCount = charas.Count;
            // Detaching the handler keeps these programmatic writes from firing CellValueChanged,
            // which would otherwise write back into the model and redraw recursively.
            dgvTorqueChara.CellValueChanged -= dgvTorqueChara_CellValueChanged;
            for (int rowIndex = 0; rowIndex < charas.Count; rowIndex++)
            {
                var chara = charas[rowIndex];
                view[0, rowIndex].Value = chara.MainAxisRev;
                view[1, rowIndex].Value = chara.Torque * (_unitIsKgf ? 1 / TorqueChara.G : 1);
            }
            dgvTorqueChara.CellValueChanged += dgvTorqueChara_CellValueChanged;

            // In edit mode the grid is set to RowNumWhenEditMode rows, leaving empty rows after
            // the entries for typing new ones.
            view.RowCount = _isEditMode ? RowNumWhenEditMode : view.RowCount;

            if (_isEditMode)
            {
                // Every cell, including the empty padding rows, gets the window background to mark
                // the table as editable.
                foreach (DataGridViewCell cell in dgvTorqueChara)
                {
                    cell.Style.SetColors(SystemColors.Window);
                }
            }
            //グラフ
            graph.DrawGraph(charas,_unitIsKgf);
            view.Visible = IsGraphOnly.Not();
            // Refresh forces the graph to repaint immediately with the data just passed to
            // DrawGraph.
            graph.Refresh();
        }

        /// <summary>
        /// 印刷のための描画（引数で使用されているBaseCtrlを参照）
        /// </summary>
        /// <param name="combineBmp"></param>
        /// <param name="graphics"></param>
        /// <param name="drawOffsetX"></param>
        /// <param name="drawOffsetY"></param>
        public void DrawGraphics(Bitmap combineBmp, Graphics graphics, int drawOffsetX = 0, int drawOffsetY = 0)
        {
            // BaseCtrl builds a fresh list on each access, with the caption first and then the
            // panel.
            foreach (Control c in BaseCtrl)
            {
                //非表示のコントロールは印刷しない
                if (c.Visible.Not())
                {
                    continue;
                }

                // The caption is drawn at its own location plus the offset. Its colours are
                // switched for printing only around the DrawToBitmap call.
                if (c is Caption caption)
                {
                    //背景色と文字色を印刷用に変更
                    CaptionColorChange(caption, true);

                    //メニューバー
                    c.DrawToBitmap(combineBmp, new Rectangle(c.Location.X + drawOffsetX, c.Location.Y + drawOffsetY, c.Width, c.Height));

                    CaptionColorChange(caption, false);
                    Program.AddLog($"X={c.Location.X} Y={c.Location.Y}");
                }
                else
                {
                    // グラフなどのコントロール
                    foreach (Control item in c.Controls)
                    {
                        //非表示のコントロールは印刷しない
                        if (item.Visible.Not())
                        {
                            continue;
                        }
                        // Converts the child's panel-relative location through screen coordinates
                        // into this control's client coordinates, so children line up with the
                        // caption's coordinates in the output.
                        Point ctrlLoc = PointToClient(c.PointToScreen(item.Location));

                        // The graph is rendered from its own bitmap through graphics, while the
                        // table uses DrawToBitmap inside RefreshForPrint. Other children, such as
                        // the spacer label, match neither branch and are not printed.
                        if (item is TorqueRevGraph graph)
                        {
                            //トルク特性グラフ
                            Bitmap graphBmp = graph.CreateGraphBitmap();
                            graphics.DrawImage(graphBmp, ctrlLoc.X + drawOffsetX, ctrlLoc.Y + drawOffsetY);
                            Program.AddLog($"X={ctrlLoc.X} Y={ctrlLoc.Y}");
                            // The temporary bitmap from CreateGraphBitmap is released once it has
                            // been drawn.
                            graphBmp.Dispose();
                        }

                        else if (item is KmDataGridView grid)
                        {
                            //テーブル
                            grid.RefreshForPrint(() =>
                            {
                                item.DrawToBitmap(combineBmp, new Rectangle(ctrlLoc.X + drawOffsetX, ctrlLoc.Y + drawOffsetY, item.Width, item.Height));
                            });
                            Program.AddLog($"X={ctrlLoc.X} Y={ctrlLoc.Y}");
                        }
                    }
                }

            }
        }

        /// <summary>
        /// コントロールの各色を印刷用 or 通常モードへ変更する
        /// </summary>
        private void CaptionColorChange(Caption c, bool forPrint = false)
        {
            // Printing uses a fixed black-on-white caption so the colours do not depend on the
            // screen theme.
            if (forPrint)
            {
                //印刷用は白黒
                c.BackColor = Color.White;
                c.ForeColor = Color.Black;
            }
            else
            {
                // Restores Gui.BackColor and Gui.TextColor rather than the colours the caption had
                // before printing.
                c.BackColor = Gui.BackColor;
                c.ForeColor = Gui.TextColor;
            }
        }

        /// <summary>
        /// 単位を変更する
        /// </summary>
        /// <param name="unitIsKgf"></param>
        public void ChangeUnit(bool unitIsKgf)
        {
            // Redraws only when the unit actually changes, so repeated calls with the same value
            // do no work.
            if (_unitIsKgf != unitIsKgf)
            {
                _unitIsKgf = unitIsKgf;
                UpdateContents();
            }
        }

        /// <summary>
        /// ViewerResx.resourceのキャプション
        /// </summary>
        /// <param name="no"></param>
        /// <returns></returns>
        private static string ResStr(int no)
        {
            // Looks up string number no in the TorqueGraphCtrl section of Program.ResStr.
            return Program.ResStr.Get("TorqueGraphCtrl", no);
        }
    }
}
