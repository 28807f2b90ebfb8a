/*
 * Maps sentiment filter modes to score ranges between -1 and 1, and back again. Convert gives
 * fixed bounds for each mode. ConvertBack returns a preset mode only when both bounds lie within
 * 0.001 of that preset, and Custom otherwise.
 */
using System;

namespace Galtarix.Locator.NamedEntity
{
	public static class SentimentFilterModeToRangeConverter
	{
		public static (double min, double max) Convert(SentimentFilterMode filterMode)
		{
			switch (filterMode)
			{
				case SentimentFilterMode.All:
					return (-1, 1);
				case SentimentFilterMode.Positive:
					return (0, 1);
				case SentimentFilterMode.Neutral:
					// these represent the lower and upper bounds of the value of a score that we are ok saying is neutral
					return (-0.1, 0.1);
				case SentimentFilterMode.Negative:
					return (-1, 0);
				case SentimentFilterMode.Custom:
					// Custom maps to the All range, and ConvertBack reads (-1, 1) as All, so
					// Custom does not survive a round trip.
					return (-1, 1);
				default:
					throw new ArgumentOutOfRangeException(nameof(filterMode), filterMode, null);
			}
		}

		public static SentimentFilterMode ConvertBack(double min, double max)
		{
			// For example, (-0.1005, 0.1) still reads as Neutral.
			var threshold = 0.001;

			if (Math.Abs(min + 1) < threshold && Math.Abs(max - 1) < threshold)
				return SentimentFilterMode.All;

			if (Math.Abs(min) < threshold && Math.Abs(max - 1) < threshold)
				return SentimentFilterMode.Positive;

			if (Math.Abs(min + 0.1) < threshold && Math.Abs(max - 0.1) < threshold)
				return SentimentFilterMode.Neutral;

			if (Math.Abs(min + 1) < threshold && Math.Abs(max) < threshold)
				return SentimentFilterMode.Negative;

			return SentimentFilterMode.Custom;
		}
	}
}
