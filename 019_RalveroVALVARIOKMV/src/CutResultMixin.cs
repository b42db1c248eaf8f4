/*
 * Extension methods that read a cut result's files for a begin date and machine id, then open a
 * CutResultForm for it as a child form. The Show overloads run inside an exception message wrapper
 * and a cancelable progress dialog, and they stop without opening a window when reading fails or
 * cancellation is pending. LoadCutResult does only the reading step, with no UI.
 */
using System;
using System.Linq;
using System.Windows.Forms;

using Ralvero.Common.Data;


using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.ShareConfigs;

using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMV.DataShareFuncs.ShareConfigs;

namespace Ralvero.VALVARIO.KMV
{
	internal static class CutResultMixin
	{
		/// <summary>
		/// A pathIndex below zero selects result.TargetPathNo. A blockNo of -1 skips selecting a
		/// block in the form.
		/// </summary>
		public static void Show(this CutResult result, DateTime cutBeingDate, int toolNo, string mcId, int blockNo = -1, int pathIndex = -1)
		{
			Skin.ExceptionMsg(() =>
			{
				Skin.CancelableProgress(ResStr(1), 0, (SkinCancelableProgressArgs cancelObj) =>
				{
					// The reader is disposed before the form is built, and a false result from
					// ReadAll ends the call without opening a window.
					using (var r = new CutResultFileReader(cutBeingDate))
					{
						if (r.ReadAll(result, mcId, false).Not())
							return;
						if (cancelObj.cancellationPending)
							return;
					}

					CutResultForm f = null;
					try
					{
						if (pathIndex < 0)
						{
							pathIndex = result.TargetPathNo;
						}
						f = new CutResultForm(result, pathIndex, toolNo, cancelObj);
					}
					catch (Exception ex) { Program.SetErr(ex); return; }
					// If the form constructor threw, the error is recorded and no window is
					// opened.
					Program.AddChildForm(f);
					if (blockNo != -1)
						f.Select(toolNo, blockNo);
				});
			});
		}

		/// <summary>
		/// 切削結果を表示する。
		/// </summary>
		/// <param name="result">切削情報</param>
		public static void Show(this CutResult result, KMLib.ShareConfigs.CutResultFormShareConfig config)
		{
			Skin.ExceptionMsg(() =>
			{
				Skin.CancelableProgress(ResStr(1), 0, (SkinCancelableProgressArgs cancelObj) =>
				{
					var cutBeingDate = config.BeginDate;
					// Only the first machine id is read, and First throws if McIds is empty.
					var mcId = config.McIds.First();
					using (var r = new CutResultFileReader(cutBeingDate))
					{
						if (r.ReadAll(result, mcId, false).Not())
							return;
						if (cancelObj.cancellationPending)
							return;
					}
					if (cancelObj.cancellationPending)
						return;

					CutResultForm f = null;
					try
					{
						f = new CutResultForm(result, config.PathIndex, config.ToolNo, cancelObj);
					}
					catch (Exception ex) { Program.SetErr(ex); return; }
					// The share config is applied before the form is registered.
					f.SetShareConfig(config);
					Program.AddChildForm(f);
				});
			});
		}

		public static void LoadCutResult(this CutResult result, string mcId, DateTime beginDate, SkinCancelableProgressArgs cancelObj)
		{
			using (var r = new CutResultFileReader(beginDate))
			{
				if (r.ReadAll(result, mcId, false).Not())
					return;
				// cancelObj may be null. The comparison with true treats null as not cancelled.
				if (cancelObj?.cancellationPending == true)
					return;
			}
			if (cancelObj?.cancellationPending == true)
				return;
		}

		public static void LoadFromShareCutResultInfo(this CutResult result, IShareCutResultInfo config, SkinCancelableProgressArgs cancelObj)
		{
			result.LoadCutResult(config.McId, config.BeginDate, cancelObj);
		}

		/// <summary>
		/// 切削結果を表示する。
		/// </summary>
		/// <param name="result">切削情報</param>
		/// <param name="cutBeingDate">データ開始時刻。 MachineResultSeq.Result.CutBeginDate</param>
		/// <param name="mcId">機械ID</param>
		/// <param name="blockNo">完工時点で表示しているブロック番号</param>
		/// <param name="pathIndex">完工時点で表示しているパス番号</param>
		public static void Show(this CutResult result, DateTime cutBeingDate, string mcId, int blockNo = -1, int pathIndex = 0)
		{
			// This overload passes -1 as the tool number and defaults pathIndex to 0, so the
			// TargetPathNo fallback applies only when the caller passes a negative index.
			result.Show(cutBeingDate, -1, mcId, blockNo, pathIndex);
		}
		private static string ResStr(int no) { return Program.ResStr.Get(nameof(CutResult), no); }
	}
}
