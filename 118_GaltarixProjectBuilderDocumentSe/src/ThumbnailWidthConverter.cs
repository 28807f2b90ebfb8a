/*
 * Sizes a thumbnail from four bound values: a maximum size, the image width, the image height and
 * a rotation angle in degrees. The parameter "W" or "H" scales the longer side to the maximum and
 * the other side by the aspect ratio. "BW" returns the scaled width of the rotated image's
 * bounding box. Any other parameter yields UnsetValue.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Data;
using System.Linq;

namespace Galtarix.ProjectBuilder.DocumentSetUI
{
	public class ThumbnailWidthConverter : IMultiValueConverter
	{
		public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
		{
			// Only the first three values get this guard; an unset angle also returns UnsetValue, and a
			// zero or NaN size returns UnsetValue to avoid dividing by zero.
			if (values.Take(3).Any(v => v == DependencyProperty.UnsetValue || double.IsNaN((double)v) || (double)v == 0.0))
				return DependencyProperty.UnsetValue;

			var maxwidth = (double)values[0];
			var width = (double)values[1];
			var height = (double)values[2];
			if (values[3] == DependencyProperty.UnsetValue)
				return DependencyProperty.UnsetValue;
			var angle = (double)values[3];
			var ralpha = (angle * System.Math.PI / 180);

			var mode = parameter as string;
			if (mode == "W")
			{
				// For example, with a maximum of 100, width 50 and height 200, "W" returns 100 *
				// 50 / 200 = 25 and "H" returns 100.
				if (width > height)
					return maxwidth;
				else return maxwidth * width / height;
			}
			else if (mode == "H")
			{
				if (width > height)
					return maxwidth * height / width;
				else return maxwidth;
			}
			else if (mode == "BW")
			{
				if (width < height)
					return GetWidthPortrait(maxwidth, width, height, angle, ralpha);
				else
					return GetWidthLandscape(maxwidth, width, height, angle, ralpha);
            }
            else
				return DependencyProperty.UnsetValue;
		}

		private double GetWidthLandscape(double maxheight, double w, double h, double alpha, double ralpha)
		{
			return GetWidthPortrait(maxheight, w, h, alpha, ralpha) * h / w;
		}

		/// <summary>
		/// Projects both diagonals of the w by h rectangle, at angles a1 and pi - a1, onto the
		/// horizontal after rotating by ralpha, and takes the larger projection as the bounding
		/// width. That width is then scaled so that h maps to maxheight. For example, w = 3, h = 4
		/// and angle 0 give projections 3 and -3, so with maxheight 100 the result is 3 * 100 / 4 =
		/// 75. At 90 degrees both projections are 4, giving 100.
		/// </summary>
		private static double GetWidthPortrait(double maxheight, double w, double h, double alpha, double ralpha)
		{
			var d = Math.Sqrt(w * w + h * h);
			var q = h / w;
			var a1 = Math.Atan(q);
			var a2 = Math.PI - a1;

			double b1;
			double b2;
			if (alpha < 180)
			{
				b1 = Math.Cos(a1 - ralpha) * d;
				b2 = Math.Cos(a2 - ralpha) * d;
			}
			else
			{
				b1 = Math.Cos(a1 + ralpha) * d;
				b2 = Math.Cos(a2 + ralpha) * d;
			}

			var w2b = System.Math.Max(b1, b2);

			return w2b * maxheight / h;
		}

		public object[] ConvertBack(object value, Type[] targetTypes, object parameter, CultureInfo culture)
		{
			throw new NotImplementedException();
		}
	}
}
