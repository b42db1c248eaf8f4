using System;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.OperationForecasts;

namespace Ralvero.VALVARIO.OperationForecastPlugin
{
    /// <summary>What the machine-state rows (full and compact) show of their McState, in one place.</summary>
    public static class IMcStateCtrlMixIn
    {
        /// <summary>The machine runs a program.</summary>
        public static bool IsMcRunning(this IMcStateCtrl ctrl) => ctrl.DataContext?.IsRunning ?? false;

        /// <summary>The running process has an operation manual.</summary>
        public static bool ManualEnabled(this IMcStateCtrl ctrl) => (ctrl.DataContext?.ManualInfo?.Id).IsNullOrEmpty().Not();

        /// <summary>The times can be forecast (a running machine with a model of its process).</summary>
        public static bool ValueVisible(this IMcStateCtrl ctrl) => ctrl.DataContext != null && ctrl.DataContext.IsRunning && ctrl.DataContext.HasModel;

        /// <summary>The machine is stopped for an operator now.</summary>
        public static bool IsPause(this IMcStateCtrl ctrl) => ctrl.DataContext?.IsPause ?? false;

        /// <summary>Nothing is processed after the coming stop.</summary>
        public static bool HasNoNextProcess(this IMcStateCtrl ctrl) => ctrl.DataContext?.HasNoNextProcess ?? false;

        /// <summary>The coming stop is the end of the process.</summary>
        public static bool NextStopIsEnd(this IMcStateCtrl ctrl) => ctrl.DataContext?.NextStopIsEnd ?? false;

        /// <summary>The work of the coming stop ("" when nothing can be forecast; the process end when the stop is the end).</summary>
        public static string CreatePauseReasonStr(this IMcStateCtrl ctrl, bool valueVisible, bool nextStopIsEnd, bool processEnd)
        {
            if (valueVisible.Not()) return "";
            if (nextStopIsEnd) return ResStr(3);
            return ctrl.DataContext.PauseReason;
        }

        /// <summary>
        /// Shows a time in minutes through one of the callbacks: no value ("-"), stopped now, process end, or the
        /// minutes with their unit.
        /// </summary>
        public static void UpdateValueLbl(this IMcStateCtrl ctrl, double? minValue, bool valueVisible, bool isPause, bool processEnd,
            Action<string> noValue, Action<string> pause, Action<string> end, Action<string, string> value)
        {
            if (valueVisible.Not() || minValue == null)
            {
                noValue("-");
            }
            else if (isPause)
            {
                pause(ResStr(1));
            }
            else if (processEnd)
            {
                end(ResStr(3));
            }
            else
            {
                value(McState.FormatMinutesStr(minValue.Value), ResStr(2));
            }
        }

        /// <summary>A value row gets a thin frame; the header row none.</summary>
        public static void SetPanelExBorder(this IMcStateCtrl ctrl, bool isHeader)
        {
            ctrl.MainPanel.BorderWidth = isHeader ? 0 : 1;
            ctrl.MainPanel.BorderColor = Gui.DarkBackColor;
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(IMcStateCtrlMixIn), no);
    }
}
