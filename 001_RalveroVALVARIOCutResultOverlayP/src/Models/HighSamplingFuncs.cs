/*
 * Helpers for high-sampling data in the overlay. They let the user choose a sampling setting for
 * the target machine in a selection dialog, keep only the machines that have settings, match a
 * process to the chosen setting, and read a cut's high-sampling values with their timestamps.
 * Settings come from the listed CSV devices or from the viewer service, depending on the
 * configured data type. SetTargetProcess reads config.SelectedHighSpeedSampling, so it expects a
 * setting to have been chosen already.
 */
using Ralvero.Common;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.ToolRelated;
using Ralvero.VALVARIO.KMLib.Work;
using Ralvero.VALVARIO.KMV;
using Ralvero.VALVARIO.KMLL.Configs;
using Ralvero.VALVARIO.ViewerPluginBase;
using GalleVio;
using GalleVio.AutomaticProductionLoads;
using GalleVio.AzureDb;
using GalleVio.ServiceArgses;
using GalleVio.SqlServerModel;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;
using System;
using System.Collections.Generic;
using System.Linq;
using Program = Ralvero.VALVARIO.ViewerPluginBase.Program;

namespace Ralvero.VALVARIO.CutResultOverlayPlugin.Models
{
	internal static class HighSamplingFuncs
	{
		/// <summary>
		/// Returns (false, null) in two cases: no target machine is set, which first shows a
		/// message, or the dialog is not confirmed. Otherwise it returns (true, the selected
		/// setting).
		/// </summary>
		internal static (bool, HighSpeedSamplingSetting) SelectHighSamplingConfig(CutResultOverlayConfig config)
		{
			if ((object)config.TargetMc == null)
			{
				MsgBox.Show(ResStr(1));
				return (false, null);
			}
			List<HighSpeedSamplingSetting> configs = new List<HighSpeedSamplingSetting>();
			// Display text for each dialog item: the bare setting name for CSV devices, or a
			// formatted name plus process text for service settings.
			System.Func<HighSpeedSamplingSetting, string> i;
			if (config.DataType == CutResultOverlayDataType.HighSamplingCsv)
			{
				// Each CSV device is turned into a setting bound to the target machine.
				configs = Ralvero.VALVARIO.KMLL.Configs.HighSamplingCsvDeviceMixIn.GetAll().ToList((Ralvero.VALVARIO.KMLL.Configs.HighSamplingCsvDevice x) => Ralvero.VALVARIO.KMLL.Configs.HighSamplingCsvDeviceMixIn.CreateSetting(x, config.TargetMc));
				i = ((HighSpeedSamplingSetting x) => x.SettingName);
			}
			else
			{
				SearchHighSpeedSamplingSettingArgs args = new SearchHighSpeedSamplingSettingArgs
				{
					McIds = new List<string>
					{
						config.TargetMc.McId
					}
				};
				// The service call runs inside a progress display, and configs is assigned from
				// within the delegate.
				Skin.Progress(ResStr(2), (Ralvero.Common.Action)delegate
				{
					configs = Program.Viewer.Service.SearchHighSpeedSamplingSettings(args);
				});
				i = ((HighSpeedSamplingSetting x) => Ralvero.Common.Data.StringMixIn.FormatStr(ResStr(4), x.SettingName, x.ProcessDisplayStr()));
			}
			KmSelectForm<HighSpeedSamplingSetting> s = new KmSelectForm<HighSpeedSamplingSetting>();
			s.Message = ResStr(3);
			s.SetItems(configs, i);
			s.Width = 800;
			if (FormMixIn.ShowDialogAndDispose(s).IsNotOk())
			{
				return (false, null);
			}
			HighSpeedSamplingSetting setting = s.SelectedValue;
			return (true, setting);
		}

		/// <summary>
		/// Makes one service call for all machine IDs and keeps baseList entries that have at least
		/// one setting, in their original order. For example, machines A, B and C with settings
		/// only for C and A give A, C.
		/// </summary>
		internal static List<MachineInfo> FilterMcInfos(List<MachineInfo> baseList)
		{
			SearchHighSpeedSamplingSettingArgs args = new SearchHighSpeedSamplingSettingArgs
			{
				McIds = baseList.Select((MachineInfo x) => x.McId).ToList()
			};
			List<HighSpeedSamplingSetting> configs = Program.Viewer.Service.SearchHighSpeedSamplingSettings(args);
			List<string> existMcIds = configs.Select((HighSpeedSamplingSetting x) => x.McId).Distinct().ToList();
			return (from x in baseList
				where existMcIds.Contains(x.McId)
				select x).ToList();
		}

		internal static void SetTargetProcess(CutResultOverlayConfig config, List<PipeProcessInfo> infos)
		{
			// Returns the first process that matches. When the setting uses the main program, the
			// program name must match. Otherwise both the part number up to any '/' and the
			// process name must match.
			PipeProcessInfo selectedProcess = infos.FirstOrDefault(delegate(PipeProcessInfo x)
			{
				HighSpeedSamplingSetting highSpeedSamplingSetting = config.SelectedHighSpeedSampling;
				if (config.SelectedHighSpeedSampling.UseMainProgram())
				{
					return x.PrgName == highSpeedSamplingSetting.MainProgramName;
				}
				return x.PartsNum.ComparablePartsNum() == highSpeedSamplingSetting.PartsNum.ComparablePartsNum() && x.ProcessName == highSpeedSamplingSetting.ProcessName;
			});
			// Falls back to a default process when nothing matches or infos is empty.
			config.TargetProcess = selectedProcess ?? PipeProcessInfo.CreateDefault();
		}

		internal static (List<float>, List<DateTime>) GetValidValues(PathResult path, CutResult res, CutResultTrendInfo trendInfo)
		{
			// Values come from res.TargetPathResult. Dates come from the same sampling result at
			// its configured trend interval.
			HighSamplingResult highSamp = res.TargetPathResult.HighSamplingResult;
			List<float> values = highSamp.GetTrends(trendInfo);
			if (values == null)
			{
				values = new List<float>();
			}
			List<DateTime> dates = highSamp.GetDates(highSamp.Info.TrendInterval);
			return (values, dates);
		}

		private static string ResStr(int no)
		{
			return ViewerPlugin.ResStr.Get("HighSamplingFuncs", no);
		}

		/// <summary>
		/// Returns the part number up to the first '/', so "AB12/3" gives "AB12". A string without
		/// '/' comes back whole.
		/// </summary>
		internal static string ComparablePartsNum(this string partsNum)
		{
			return partsNum.Split(new char[1] { '/' }).FirstOrDefault() ?? partsNum;
		}
	}
}
