using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.Ai;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib.Controls;
using Steema.TeeChart.Tools;

namespace Ralvero.VALVARIO.AbnormalDetectionAiPlugin
{
    /// <summary>
    /// A graph of learning items (one line each) with vertical bands over the X axis: the first band
    /// is dragged with Ctrl held, the second with Ctrl and Shift; a double click on a line selects its
    /// item. The derived graph draws the lines (<see cref="Draw"/>).
    /// </summary>
    class GraphBase : UserControl
    {
        private readonly List<ColorBand> bands = new List<ColorBand>();
        private ColorBand band1;
        private ColorBand band2;
        private double? dragStart;

        public GraphBase()
        {
            Graph = new TChartEx { Dock = DockStyle.Fill };
            Controls.Add(Graph);
            Graph.Zoomed += (_, _) => OnScaleChanged();
            Graph.UndoneZoom += (_, _) => OnScaleChanged();
            Graph.Scroll += (_, _) => OnScaleChanged();
            Graph.MouseDown += (_, e) =>
            {
                if (e.Button == MouseButtons.Left && ModifierKeys.HasFlag(Keys.Control)) dragStart = Graph.Axes.Bottom.CalcPosPoint(e.X);
            };
            Graph.MouseUp += (_, e) =>
            {
                if (dragStart == null) return;
                var end = Graph.Axes.Bottom.CalcPosPoint(e.X);
                var start = dragStart.Value;
                dragStart = null;
                if (ModifierKeys.HasFlag(Keys.Shift)) SetBand(ref band2, Math.Min(start, end), Math.Max(start, end), band2?.Brush.Color ?? Color.Cyan);
                else SetBand(ref band1, Math.Min(start, end), Math.Max(start, end), band1?.Brush.Color ?? Gui.AccentColor);
                VBandDragged(this, EventArgs.Empty);
            };
        }

        protected TChartEx Graph { get; }

        /// <summary>The settings the graph draws for.</summary>
        protected LearningConfig Config { get; private set; } = new LearningConfig();

        /// <summary>The items drawn.</summary>
        protected List<LearningItemForViewer> Items { get; private set; } = new List<LearningItemForViewer>();

        /// <summary>The items selected (drawn in front, brighter).</summary>
        protected List<LearningItemForViewer> SelectedItems { get; } = new List<LearningItemForViewer>();

        /// <summary>The graph shows the normal items (else the abnormal ones).</summary>
        public bool IsOk { get; set; }

        /// <summary>The user zoomed or moved the scale (a redraw then keeps it).</summary>
        public bool IsManualScale { get; set; }

        public bool CanLineSelect { get; set; }

        public bool CanMultiSelect { get; set; }

        public string HeaderText
        {
            get => Graph.Header.Text;
            set => Graph.Header.Text = value ?? "";
        }

        public LearningItemForViewer SelectedItem
        {
            get => SelectedItems.FirstOrDefault();
            set
            {
                SelectedItems.Clear();
                if (value != null) SelectedItems.Add(value);
            }
        }

        /// <summary>The user zoomed or scrolled.</summary>
        public event EventHandler ScaleChanged = delegate { };

        /// <summary>The user dragged a band.</summary>
        public event EventHandler VBandDragged = delegate { };

        public double VBandStartValue => band1?.Start ?? 0;
        public double VBandEndValue => band1?.End ?? 0;
        public double VBand2StartValue => band2?.Start ?? 0;
        public double VBand2EndValue => band2?.End ?? 0;

        public void Init(LearningConfig config, List<LearningItemForViewer> items, bool isOk)
        {
            Config = config ?? new LearningConfig();
            IsOk = isOk;
            SetItems(items);
        }

        public void SetItems(List<LearningItemForViewer> items)
        {
            Items = items ?? new List<LearningItemForViewer>();
            SelectedItems.RemoveAll(x => Items.Contains(x).Not());
        }

        /// <summary>Draws the items (scaleRefresh: fit the scales to them again).</summary>
        public virtual void Draw(bool scaleRefresh)
        {
        }

        /// <summary>The colour of the n-th item.</summary>
        public Color GetStandardColor(int index) => Gui.GetGraphColor(index);

        public void SetVBandValue(double start, double end) => SetVBandValue(start, end, band1?.Brush.Color ?? Gui.AccentColor);

        public void SetVBandValue(double start, double end, Color color) => SetBand(ref band1, start, end, color);

        public void SetVBand2Value(double start, double end, Color color) => SetBand(ref band2, start, end, color);

        /// <summary>Shows a band for each range (the first is the draggable one).</summary>
        public void SetVBandsValue(List<(double, double)> ranges)
        {
            foreach (var b in bands.Where(x => x != band1 && x != band2).ToList())
            {
                Graph.Tools.Remove(b);
                bands.Remove(b);
            }
            foreach (var (start, end) in ranges ?? new List<(double, double)>())
            {
                ColorBand b = null;
                SetBand(ref b, start, end, Gui.AccentColor);
            }
            Graph.Invalidate();
        }

        private void SetBand(ref ColorBand band, double start, double end, Color color)
        {
            if (band == null)
            {
                band = new ColorBand(Graph.Chart) { Axis = Graph.Axes.Bottom, Transparency = 70 };
                bands.Add(band);
            }
            band.Start = start;
            band.End = end;
            band.Brush.Color = color;
            Graph.Invalidate();
        }

        /// <summary>Takes the other graph's X and Y scales.</summary>
        public void CopyScaleXy(GraphBase other)
        {
            Graph.XAxis.Minimum = other.Graph.XAxis.Minimum;
            Graph.XAxis.Maximum = other.Graph.XAxis.Maximum;
            Graph.YAxis.Minimum = other.Graph.YAxis.Minimum;
            Graph.YAxis.Maximum = other.Graph.YAxis.Maximum;
            IsManualScale = other.IsManualScale;
            Graph.Invalidate();
        }

        /// <summary>Gives both graphs the Y scale that holds both.</summary>
        public void SynchronizeYScale(GraphBase other)
        {
            var min = Math.Min(Graph.YAxis.Minimum, other.Graph.YAxis.Minimum);
            var max = Math.Max(Graph.YAxis.Maximum, other.Graph.YAxis.Maximum);
            foreach (var g in new[] { this, other })
            {
                g.Graph.YAxis.Minimum = min;
                g.Graph.YAxis.Maximum = max;
                g.Graph.Invalidate();
            }
        }

        private void OnScaleChanged()
        {
            IsManualScale = true;
            ScaleChanged(this, EventArgs.Empty);
        }

        /// <summary>A double click on a line selects its item (or adds it, when several may be selected).</summary>
        protected void Series_DblClick(object sender, MouseEventArgs e)
        {
            if (CanLineSelect.Not() || !((sender as Steema.TeeChart.Styles.Series)?.Tag is LearningItemForViewer item)) return;
            if (CanMultiSelect.Not()) SelectedItems.Clear();
            if (SelectedItems.Remove(item).Not()) SelectedItems.Add(item);
            Draw(false);
        }
    }
}
