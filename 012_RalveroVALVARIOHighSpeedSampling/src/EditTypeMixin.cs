/*
 * Maps each edit type to two pages: the page the wizard opens with and the page EditCtrl.Navigate
 * must reach. Three types open directly on their target page with isFirstPage set. PathSelect
 * opens on ProcessSelectPage without the flag, and navigation then moves forward to
 * PathSelectPage. Any unlisted enum value throws NotSupportedException.
 */
using Ralvero.VALVARIO.HighSpeedSamplingPlugin.Edit;
using Ralvero.VALVARIO.KMLib.Controls;
using System;

namespace Ralvero.VALVARIO.HighSpeedSamplingPlugin
{
    internal static class EditTypeMixin
    {
        public static KmNavigationPage CreateFirstPage(this EditType type, EditSeq editSeq)
        {
            return type switch
            {
                EditType.ProcessSelect => new ProcessSelectPage(editSeq, true),
                EditType.PathSelect => new ProcessSelectPage(editSeq),
                EditType.SamplingSetting => new SamplingSettingPage(editSeq, true),
                EditType.ThresholdSetting => new ThresholdSettingPage(editSeq, true),
                _ => throw new NotSupportedException(),
            };
        }

        public static Type GetTargetPageType(this EditType type)
        {
            return type switch
            {
                EditType.ProcessSelect => typeof(ProcessSelectPage),
                EditType.PathSelect => typeof(PathSelectPage),
                EditType.SamplingSetting => typeof(SamplingSettingPage),
                EditType.ThresholdSetting => typeof(ThresholdSettingPage),
                _ => throw new NotSupportedException(),
            };
        }
    }
}
