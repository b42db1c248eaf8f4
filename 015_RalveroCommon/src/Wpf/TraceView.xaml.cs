/*
 * Embeds a Common.UI.TraceView, a control that takes System.Drawing colors, as the child of the
 * TraceViewHost element. The constructor converts the brushes from CommonResources into those
 * colors and derives the list and header text colors from their backgrounds with BackToFore.
 * FilterVisible passes straight through to the embedded control.
 */
using Ralvero.Common.Data;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Ralvero.Common.Wpf
{
    /// <summary>
    /// TraceView.xaml の相互作用ロジック
    /// </summary>
    public partial class TraceView : UserControl
    {
        private Common.UI.TraceView Control { get; } = new Common.UI.TraceView();

        public TraceView()
        {
            InitializeComponent();
            Control.BackColor = CommonResources.BackBrush.Color.ToDrawingColor();
			Control.ListBackColor = CommonResources.MaterialDesignCardBackBrush.Color.ToDrawingColor();
			Control.ListForeColor = Control.ListBackColor.BackToFore();
			Control.ListHeaderBackColor = CommonResources.PrimaryHueMidBrush.Color.ToDrawingColor();
			Control.ListHeaderForeColor = Control.ListHeaderBackColor.BackToFore();

			Common.UI.ControlMixIn.ChangeFont(Control);
			TraceViewHost.Child = Control;
            // The host and control are disposed when the dispatcher shuts down, so a control that
            // is unloaded and then loaded again stays usable.
            Dispatcher.ShutdownStarted += (s, e) => Dispose();
        }

        /// <summary>
        /// Disposes the host before the embedded control, both inside Skin.ExceptionIgnore; callers
        /// may also call it directly.
        /// </summary>
        public void Dispose()
        {
            Skin.ExceptionIgnore(() =>
            {
                TraceViewHost.Dispose();
                Control.Dispose();
            });
        }

        public bool FilterVisible
        {
            get { return Control.FilterVisible; }
            set { Control.FilterVisible = value; }
        }
    }
}
