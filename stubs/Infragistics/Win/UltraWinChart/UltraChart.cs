// Stand-in for Infragistics.Win.UltraWinChart.UltraChart: a plain WinForms control that keeps the chart's settings and
// its data source; it draws the bottom title only (the chart renderer is not rebuilt).

using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.UltraChart.Resources.Appearance;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.Win.UltraWinChart
{
    public class UltraChart : Control, ISupportInitialize
    {
        public AxisAppearance Axis { get; } = new AxisAppearance();
        public ChartType ChartType { get; set; }
        public ColorAppearance ColorModel { get; } = new ColorAppearance();
        public EffectsAppearance Effects { get; } = new EffectsAppearance();
        public LineChartAppearance LineChart { get; set; } = new LineChartAppearance();
        public TooltipsAppearance Tooltips { get; } = new TooltipsAppearance();
        public TitleAppearance TitleBottom { get; } = new TitleAppearance();
        public object DataSource { get; set; }

        public void BeginInit() { }

        public void EndInit() { }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!string.IsNullOrEmpty(TitleBottom.Text))
                TextRenderer.DrawText(e.Graphics, TitleBottom.Text, Font, new Point(2, Height - Font.Height - 2), ForeColor);
        }
    }
}
