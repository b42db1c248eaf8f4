using System.Drawing;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Steema.TeeChart.Styles;

namespace Ralvero.VALVARIO.OperationForecastPlugin.McProcessModelEdit
{
    public partial class ModelEditForm
    {
        /// <summary>The background of a step in the model graph: processing or stop (as the legend shows), darker when selected.</summary>
        private Color ModeColor(McProcessModelInfo info)
        {
            var color = info.IsPauseData ? lblPauseColor.BackColor : lblProcessColor.BackColor;
            return info == _seq.ViewModel.SelectedModelInfo ? color.Blend(Color.Black, 0.3) : color;
        }

        /// <summary>A text shape of the model graph: only its text is drawn.</summary>
        private void PolishTextShape(Shape shape)
        {
            shape.Transparent = true;
            shape.Brush.Visible = false;
            shape.Font.Color = Color.Black;
        }
    }
}
