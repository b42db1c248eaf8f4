using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Forms;
using Ralvero.VALVARIO.KMLib.OperationForecasts;
using GalleVio.AzureDb.Plugin;
using GalleVio.SqlServerModel;
using System.Windows.Forms;
using Steema.TeeChart;
using Steema.TeeChart.Drawing;
using Ralvero.VALVARIO.KMLib;

namespace Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit
{
    public partial class ModelEditForm : MdiChildFormBase
    {
    }
}
