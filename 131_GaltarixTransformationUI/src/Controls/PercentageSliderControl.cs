using System.Windows.Controls;

namespace Galtarix.Transformation.UI.Controls
{
    /// <summary>
    /// A slider over a percentage (0 to 100), as the confidence and threshold settings take it.
    /// </summary>
    public class PercentageSliderControl : Slider
    {
        public PercentageSliderControl()
        {
            Minimum = 0;
            Maximum = 100;
            TickFrequency = 1;
            IsSnapToTickEnabled = true;
        }
    }
}
