/*
 * Maps numeric and textual flag values to a nullable bool, so callers can tell true, false and
 * unrecognised input apart.
 */
using System;

namespace Galtarix.Bootstrapper.Ux.Converter
{
    public class BoolValueConverter
    {
        public static bool? IsTrueValue(long value)
        {
            // Only 0 and 1 are recognised; any other number, such as 2 or -1, yields null rather
            // than true.
            switch(value)
            {
                case 0:
                    return false;
                case 1:
                    return true;
                default:
                    return null;
            }
        }

        public static bool? IsTrueValue(string value)
        {
            // Matching ignores case, so "YES" or "True" gives true, while padded text such as "
            // yes" or any other word falls through to null; a null argument throws on this Equals
            // call.
            if (value.Equals("true", StringComparison.InvariantCultureIgnoreCase)) return true;
            if (value.Equals("yes", StringComparison.InvariantCultureIgnoreCase)) return true;
            if (value.Equals("1", StringComparison.InvariantCultureIgnoreCase)) return true;
            if (value.Equals("false", StringComparison.InvariantCultureIgnoreCase)) return false;
            if (value.Equals("no", StringComparison.InvariantCultureIgnoreCase)) return false;
            if (value.Equals("0", StringComparison.InvariantCultureIgnoreCase)) return false;

            return null;
        }
    }
}
