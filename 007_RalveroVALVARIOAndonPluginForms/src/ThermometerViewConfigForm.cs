/*
 * Dialog that edits a ThermometerViewConfig: Y-axis auto-scale or min/max range for the
 * temperature graph and the humidity graph, plus which values each graph shows. The Editor
 * component raises ConfigToCtl, CtlToConfig and Validate. Each handler rebuilds the Flow binding
 * map and runs it in one direction against Config. Control change handlers call editor.Update, so
 * Config and the controls stay in step while the dialog is open. Entries of Valids that pass
 * IsTemperatureN fill the first grid, and those that pass IsHumidityN fill the second.
 */
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.AndonPlugin.Data;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Enums;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.ViewerPluginBase;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.AndonPlugin.Forms
{
	/// <summary>
	/// サーモ場治設定フォーム
	/// </summary>
	/// <remarks>
	/// 表示値選択、最大値入力（数値）、最小値入力(数値)
	/// </remarks>
	public partial class ThermometerViewConfigForm : KmDialogBase
	{
		/// <summary>
		/// Flow reads this property each time it is built, so whichever instance is set when the
		/// editor runs is the one edited.
		/// </summary>
		public ThermometerViewConfig Config { get; set; }

		/// <summary>
		/// Candidate values with display titles. Their order decides grid row order, and only
		/// entries passing IsTemperatureN or IsHumidityN get a row.
		/// </summary>
		public List<(CutResultTrendType Vt, string Title)> Valids { get; set; }

		public ThermometerViewConfigForm()
		{
			this.Config = new ThermometerViewConfig();
			this.Valids = new List<(CutResultTrendType Vt, string Title)>();
			this.InitializeComponent();
			ControlMixIn.ChangeFont(this);

			Gui.Init(this);

			// Designer captions are overwritten with ResStr text keyed by number. Numbers 2 to 21
			// are used here, and 1 is kept for the OK-button error.
			this.btnCancel.Text = ResStr(2); // "キャンセル"

			this.label1.Text = ResStr(3); // "最大"
			this.label2.Text = ResStr(4); // "～"
			this.label3.Text = ResStr(5); // "最小"
			this.bolHumiGraphYAxisAuto.FalseText = ResStr(6); // "範囲指定"
			this.bolHumiGraphYAxisAuto.TrueText = ResStr(7); // "オート"
			this.labelEx6.Text = ResStr(8); // "グラフY軸"
			this.clmDisplayValueName.HeaderText = ResStr(9); // "値名"
			this.clmDisplay.HeaderText = ResStr(10); // "表示"

			this.label5.Text = ResStr(11); // "最大"
			this.label6.Text = ResStr(12); // "～"
			this.label7.Text = ResStr(13); // "最小"
			this.bolTempGraphYAxisAuto.FalseText = ResStr(14); // "範囲指定"
			this.bolTempGraphYAxisAuto.TrueText = ResStr(15); // "オート"
			this.label10.Text = ResStr(16); // "グラフY軸"
			this.clmHumiDisplayValueName.HeaderText = ResStr(17); // "値名"
			this.clmHumiDisplay.HeaderText = ResStr(18); // "表示"
			this.caption1.Text = ResStr(19); // "温度グラフ"
			this.caption2.Text = ResStr(20); // "湿度グラフ"

			this.Text = ResStr(21); // "表示値設定"
		}

		/// <summary>
		/// Built anew on every read, so each editor event re-creates the bindings and also resets
		/// grid row counts and name cells from Valids.
		/// </summary>
		private EditorFlow<ThermometerViewConfig> Flow
		{
			get
			{
				var flow = new EditorFlow<ThermometerViewConfig>(this.Config);

				//*************************************************************//
				//                      温度グラフconfig                       //
				//*************************************************************//
				flow.Add(this.bolTempGraphYAxisAuto, x => x.IsTempAutoScale);
				// The third selector gives the config's allowed range for the numeric box.
				flow.Add(this.numTempYAxisMin, x => x.TempYAxisMin, x => x.TempYAxisMinRange);
				flow.Add(this.numTempYAxisMax, x => x.TempYAxisMax, x => x.TempYAxisMaxRange);
				// オート時はグラフのY軸範囲指定不可
				flow.AddConfigToCtl(
					() => this.pnlTempMinMaxArea.Enabled = !this.Config.IsTempAutoScale
				);
				//*************************************************************//
				//                      湿度グラフconfig                       //
				//*************************************************************//
				flow.Add(this.bolHumiGraphYAxisAuto, x => x.IsHumiAutoScale);
				flow.Add(this.numHumiYAxisMin, x => x.HumiYAxisMin, x => x.HumiYAxisMinRange);
				flow.Add(this.numHumiYAxisMax, x => x.HumiYAxisMax, x => x.HumiYAxisMaxRange);
				// オート時はグラフのY軸範囲指定不可
				flow.AddConfigToCtl(
					() => this.pnlHumiMinMaxArea.Enabled = !this.Config.IsHumiAutoScale
				);
				//*************************************************************//
				//                 温度グラフ表示項目指定グリッド              //
				//*************************************************************//
				var values = this.Valids.Where(x => x.Vt.IsTemperatureN()).ToList();
				// With no temperature candidates the grid is left as it is and no visibility
				// bindings are added for it.
				if (values.Count != 0)
				{
					this.dgv.RowCount = values.Count;
					// RowCount was just set to values.Count, so Zip pairs each candidate with
					// exactly one row, in Valids order.
					var tpls1 = values.Zip(this.dgv.Rows.ToList());
					foreach (var ((type, name), row) in tpls1)
					{
						// 表示値名
						row.Cell(this.clmDisplayValueName).Value = name;

						// 表示有無
						flow.Add(row.Cell(this.clmDisplay), _ => this.Config.Visibles[type]);
					}
				}
				//*************************************************************//
				//                 湿度グラフ表示項目指定グリッド              //
				//*************************************************************//
				var values2 = this.Valids.Where(x => x.Vt.IsHumidityN()).ToList();
				if (values2.Count != 0)
				{
					this.dgvHumi.RowCount = values2.Count;
					var tpls1 = values2.Zip(this.dgvHumi.Rows.ToList());
					foreach (var ((type, name), row) in tpls1)
					{
						// 表示値名
						row.Cell(this.clmHumiDisplayValueName).Value = name;

						// 表示有無
						flow.Add(row.Cell(this.clmHumiDisplay), _ => this.Config.Visibles[type]);
					}
				}
				return flow;
			}
		}

		#region EventsHandlers =================================================
		private void ThermometerViewConfigForm_Load(object sender, EventArgs e)
		{
			// Called with false at load, unlike the parameterless Update used after user edits.
			this.editor.Update(false);
		}

		private void btnCancel_Click(object sender, EventArgs e)
		{
			this.DialogResult = DialogResult.Cancel;
			this.Close();
		}

		private void btnOk_Click(object sender, EventArgs e)
		{
			// Runs the editor before the checks, so Visibles is read after the current control
			// values have gone through the CtlToConfig handler.
			this.editor.Update();

			// 温度グラフ表示値チェック
			var temps = this.Valids.Where(x => x.Vt.IsTemperatureN()).ToList();

			var tCount = temps.Count(x => this.Config.Visibles[x.Vt]);
			// 湿度グラフ表示値チェック
			var humis = this.Valids.Where(x => x.Vt.IsHumidityN()).ToList();
			var hCount = humis.Count(x => this.Config.Visibles[x.Vt]);

			// A group is rejected only when it has candidates and none is ticked. For example, two
			// temperature values both unticked give tCount 0, so the error shows and the dialog
			// stays open. An empty humidity list skips its check.
			if ((temps.Any() && tCount == 0) || (humis.Any() && hCount == 0))
			{
				Program.ShowErrMsgBox(ResStr(001), MsgBoxButtons.Ok); // "表示値が0件です"
				return;
			}
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		/// <summary>
		/// Shared by both auto-scale toggles. It runs the editor, whose ConfigToCtl handler is
		/// where each min/max panel's Enabled state is set from Config.
		/// </summary>
		private void ctrl_Change(object sender, EventArgs e)
		{
			this.editor.Update();
		}
		private void editor_ConfigToCtl(object sender, EventArgs e)
		{
			this.Flow.ConfigToCtl();
		}
		private void editor_CtlToConfig(object sender, EventArgs e)
		{
			this.Flow.CtlToConfig();
		}
		private void editor_Validate(object sender, EventArgs e)
		{
			this.Config.Validate();
		}
		/// <summary>
		/// Shared by both grids, so ticking a display checkbox in either one runs the editor.
		/// </summary>
		private void dgv_CellValueChanged(object sender, DataGridViewCellEventArgs e)
		{
			this.editor.Update();
		}

		private void dgv_SelectionChanged(object sender, EventArgs e)
		{
			this.editor.Update();
		}

		/// <summary>
		/// Looks up a localized string by this form's name and a number.
		/// </summary>
		private static string ResStr(int no)
		{
			return ViewerPlugin.ResStr.Get(nameof(ThermometerViewConfigForm), no);
		}
		#endregion //*************************************************================
	}
}
