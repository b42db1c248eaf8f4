/*
 * Contract for a Windows Forms control bound to an McState, set up from a forecast sequence,
 * ordered by number, with switchable visibility for itself and its chart.
 */
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using System;
using System.Windows.Forms;

namespace Ralvero.VALVARIO.OperationForecastPlugin
{
    public interface IMcStateCtrl : IDisposable
    {
        UserControl Self { get; }
        McState DataContext { get; set; }
        int OrderNo { get; set; }

        void Init(OperationForecast.OperationForecastSeq seq);
        void SetVisible(bool visible);
        /// <summary>
        /// These panels are internal, so only code in this assembly can reach them.
        /// </summary>
        internal PanelEx McStateColorPanel { get; }
        internal PanelEx MainPanel { get; }
        void SetChartVisible(bool visible);
    }
}
