// Stand-in for Infragistics.UltraChart.Resources.Appearance.TitleAppearance: a title along one side of the chart.

using System.Drawing;
using Infragistics.UltraChart.Shared.Styles;

namespace Infragistics.UltraChart.Resources.Appearance
{
    public class TitleAppearance
    {
        public string Text { get; set; }
    }
}
