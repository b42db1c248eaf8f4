/*
 * Shows the torque characteristics of up to two axes in two graph controls, lets them be edited in
 * edit mode, and can save the graphs as one PNG. The constructor stores the caller's list and, in
 * edit mode, deep-copies it so a cancel can restore each entry's Charas. Load enlarges the form
 * when the second axis is enabled and then calls Draw. Draw pushes each enabled axis into its
 * graph control, sets display, caption and edit flags on both controls and asks them to update.
 * Radio changes redraw, and the unit switch is forwarded to both controls.
 */
using Ionic.Zip;
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Linq;
using System.Windows.Forms;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Configs;
using Ralvero.VALVARIO.KMV.Controls;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMV.Forms
{
	public partial class AxisTorqueCharaForm : KmDialogBase,GalleVio.IUserOperationInfo
	{
		private readonly bool _isEditMode;
		private readonly bool _saveImageFuncEnabled;
		private List<AxisTorqueChara> _editBackupAxisCharas;
		/// <summary>
		/// A new list is built on each access, always in the order graph 1 then graph 2.
		/// </summary>
		private List<TorqueGraphCtrl> TorqueGraphCtrls 
			=> new List<TorqueGraphCtrl>() { torqueGraphCtrl1, torqueGraphCtrl2 };

		/// <summary>
		/// 軸ごとのトルク特性
		/// </summary>
		private List<AxisTorqueChara> AxisCharas { get; }

		#region 各フォームの処理
		/// <summary>
		/// コンストラクタ
		/// </summary>
		public AxisTorqueCharaForm(List<AxisTorqueChara> axisCharas, bool isEditMode = false, bool saveImageFuncEnabled = true)
		{
			InitializeComponent();
			this.ChangeFont();
			Gui.Init(this);

			// In design mode the method returns here, so AxisCharas and the backup stay unset.
			if(Program.IsDesignMode) return;

			AxisCharas = axisCharas;
			_isEditMode = isEditMode;
			if (isEditMode)
				_editBackupAxisCharas = axisCharas.Select(x => x.CloneByDataContractSerializer()).ToList();
			_saveImageFuncEnabled = saveImageFuncEnabled;

			//表示テキスト
			btnSave.Text = ResStr(6);
			btnCancel.Text = ResStr(7);
			rdoGraphAndValue.Text = ResStr(8);
			rdoGraphOnly.Text = ResStr(9);
			Text = ResStr(10);
			//編集モード
			btnEditCancel.Text = ResStr(14);
			boolUnitIsKgf.FalseText = ResStr(15);
			boolUnitIsKgf.TrueText = ResStr(16);
			label1.Text = ResStr(17);

			//初期表示
			rdoGraphAndValue.Checked = true;//各値を表示を最初にチェック
		}

		/// <summary>
		/// 要素数が2かどうか
		/// </summary>
		private bool Chara2Enabled
			=> AxisCharas.ContainsIndex(1) && AxisCharas[1].Enabled;

		public string OperationFormName
			=> "||トルク線図||";
		#endregion

		#region 画面処理
		/// <summary>
		/// 終了ボタン処理
		/// </summary>
		private void btnCancel_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
			Close();
		}

		/// <summary>
		/// 画像保存ボタン処理
		/// </summary>
		private void btnSave_Click(object sender, EventArgs e)
		{
			Skin.ExceptionMsg(()=>
			{
				// The suggested name puts a date stamp under the document folder; an empty or null
				// path saves nothing.
				string savepath = KmSaveFileDialog.ShowAndOpen(this, "png", Program.DocPath + @"\TorqueGraph_" + DateTime.Now.ToYYMMDD(true) + ".png");
				if (savepath.IsNullOrEmpty()) return;

				SaveBitMap(savepath);
				Toast.Show(ResStr(5));
			});
		}

		private void btnEditApply_Click(object sender, EventArgs e)
		{
			// OK keeps whatever edits were made to the caller's objects.
			DialogResult = DialogResult.OK;
			Close();
		}

		/// <summary>
		/// Entries are matched by index, so the backup restores the same positions it was copied
		/// from.
		/// </summary>
		private void btnEditCancel_Click(object sender, EventArgs e)
		{
			//受け取った値そのものを編集している場合があるので
			//キャンセル時は現象前に戻す
			foreach ((var backup, var i) in _editBackupAxisCharas.AndIndex())
				AxisCharas[i].Charas = backup.Charas;
			DialogResult = DialogResult.Cancel;
			Close();
		}

		/// <summary>
		/// ラジオ変更時の処理
		/// </summary>
		private void ctrl_Change(object sender, EventArgs e)
		{
			Draw();
		}

		/// <summary>
		/// コントロールへの反映
		/// </summary>
		private void Draw()
		{
			btnSave.Visible = _saveImageFuncEnabled;
			pnlNormalModeButtons.Visible = !_isEditMode;
			pnlEditModeButtons.Visible = _isEditMode;

			// Only the first two entries are ever shown; a longer list is just logged.
			if (AxisCharas.Count > 2)
			{
				Program.AddLog(Current.Method,string.Format(ResStr(13), "AxisCharas"), true);
			}

			//グラフ１
			torqueGraphCtrl1.Visible = AxisCharas.ContainsIndex(0) && AxisCharas[0].Enabled;
			if (torqueGraphCtrl1.Visible)
			{
				torqueGraphCtrl1.CaptionText = ResStr(11);
				torqueGraphCtrl1.IsGraphOnly = rdoGraphAndValue.Checked;
				torqueGraphCtrl1.AxisCharas = AxisCharas[0];
			}
			//グラフ２（個数が１か２かに関わらず、１はEnable設定をみて非表示なら飛ばす）
			torqueGraphCtrl2.Visible = AxisCharas.ContainsIndex(1) && AxisCharas[1].Enabled;
			if (torqueGraphCtrl2.Visible)
			{
				torqueGraphCtrl2.CaptionText = ResStr(12);
				torqueGraphCtrl2.IsGraphOnly = rdoGraphAndValue.Checked;
				torqueGraphCtrl2.AxisCharas = AxisCharas[1];
			}

			//どちらのGridViewを表示するかは画像印刷と画面表示のときで異なる
			TorqueGraphCtrls.ForEach(x => x.VisibleCaption = Chara2Enabled);
			// These settings go to both controls whether visible or not, so the IsGraphOnly value
			// that reaches UpdateContents follows rdoGraphOnly.
			TorqueGraphCtrls.ForEach(x => x.IsGraphOnly = rdoGraphOnly.Checked);
			TorqueGraphCtrls.ForEach(x => x.IsEditMode = _isEditMode);

			//コントロールへ反映
			TorqueGraphCtrls.ForEach(x => x.UpdateContents());
		}
		#endregion

		#region その他
		/// <summary>
		/// リソース文字列取得
		/// </summary>
		private static string ResStr(int no)
		{
			return Program.ResStr.Get("SaveTorqueImageForm", no);
		}
		#endregion

		/// <summary>
		/// Bitmapに変換して保存する
		/// </summary>
		private void SaveBitMap(string savePath)
		{
			//２つ分のコントロールを足し合わせたsendを作る
			int hei = torqueGraphCtrl1.Height;
			// Width is taken from graph 1 alone because both controls share the same width.
			int wid = torqueGraphCtrl1.Width;//二つ同じなので
			//要素数２なら高さを足す
			if (Chara2Enabled)
				hei += torqueGraphCtrl2.Height + 20;//余白分
			// With both graphs 342 pixels high and the second enabled, the bitmap is 342 + 342 +
			// 20 = 704 pixels high.
			var size = new System.Drawing.Size(wid, hei);

			//２つ合わせたBitmapを作成
			using (var bmp1 = new Bitmap(size.Width, size.Height))
			using (var gra1 = Graphics.FromImage(bmp1))
			{
				//余白なしで画像を２個合わせて１枚に見せるため、予めここで背景の白を描いておく
				using (var whiteBrush = new SolidBrush(Color.White))
					gra1.FillRectangle(whiteBrush, 0, 0, bmp1.Width, bmp1.Height);

				int curY = 0;//指定位置から何ピクセル下に描かれるか

				//１個目のグラフ
				torqueGraphCtrl1.DrawGraphics(bmp1, gra1, 0, 0);
				// Graph 2 starts right below graph 1, at y = 342 in the example, so the extra 20
				// rows stay white at the bottom.
				curY += torqueGraphCtrl1.Height;
				//2個目のグラフ
				torqueGraphCtrl2.DrawGraphics(bmp1, gra1, 0, curY);

				//Bitmapを保存
				bmp1.Save(savePath, ImageFormat.Png);
			}
		}

		private void SaveTorqueImageForm_Load(object sender, EventArgs e)
		{
			//２つ目がEnbaleならFormサイズを調整
			if (Chara2Enabled)
			{
				int hei = torqueGraphCtrl2.Height;
				// The form grows by graph 2's height and moves up by half of that plus 10, e.g.
				// 342 gives a shift of 176, to stay roughly centred.
				Height += hei;//グラフ２の高さ120がメニューがかぶるので補う
				Location = new Point(Location.X, Location.Y - (hei + 10) / 2);
			}

			// Draw runs after the resize so the controls lay out at the final size.
			Draw();
		}

		/// <summary>
		/// 単位系切り替え
		/// </summary>
		private void boolUnitIsKgf_ValueChanged(object sender, EventArgs e)
		{
			// Both controls get the switch's current value, so they always show the same unit.
			TorqueGraphCtrls.ForEach(x => x.ChangeUnit(boolUnitIsKgf.Value));
		}
	}
}
