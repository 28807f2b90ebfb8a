using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Shared.WPF
{
    /// <summary>
    /// Keyboard hints (key tips) for the labels of one scope: a label gets its capital letter; where
    /// another label of the scope holds that letter already, both get it with a number ("F1", "F2").
    /// </summary>
    public static class KeyTipCreator
    {
        /// <summary>
        /// The hint of the label, added to the hints of its scope. Where the capital is taken, the
        /// hint that holds it alone becomes capital and "1" in the list, and the label gets the next
        /// number.
        /// </summary>
        public static string GetKeyTip(string label, IList<string> keyTips)
        {
            var capital = (label ?? string.Empty).Where(char.IsLetterOrDigit).Take(1).Select(char.ToUpperInvariant).Select(c => c.ToString()).FirstOrDefault() ?? string.Empty;
            var keyTip = capital;
            if (keyTips.Any(kt => kt.StartsWith(capital)))
            {
                var index = keyTips.IndexOf(capital);
                if (index >= 0)
                {
                    keyTips[index] = capital + "1";
                }

                keyTip = capital + (keyTips.Count(kt => kt.StartsWith(capital)) + 1);
            }

            keyTips.Add(keyTip);
            return keyTip;
        }

        /// <summary>
        /// The capital that a hint was made from: its first letter.
        /// </summary>
        public static string GetLabelCapital(string keyTip)
        {
            return string.IsNullOrEmpty(keyTip) ? string.Empty : keyTip.Substring(0, 1);
        }
    }
}
