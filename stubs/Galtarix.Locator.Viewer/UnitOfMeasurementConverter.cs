// Stand-in for the project's own zone viewer library Galtarix.Locator.Viewer (no file of the tree holds it): zones are
// kept in millimetres and drawn in pixels of the page image.
using System;

namespace Galtarix.Locator.Viewer
{
    /// <summary>
    /// Converts between millimetres and pixels at a resolution in dots per inch (25.4 mm to the inch).
    /// </summary>
    public static class UnitOfMeasurementConverter
    {
        private const double MillimetersPerInch = 25.4;

        /// <summary>The nearest whole pixel: 25.4 mm at 300 dpi is 300 pixels.</summary>
        public static int ToPixel(double millimeters, double dpi)
        {
            return Convert.ToInt32(millimeters * dpi / MillimetersPerInch);
        }

        public static double ToMillimeter(double pixels, double dpi)
        {
            return pixels * MillimetersPerInch / dpi;
        }
    }
}
