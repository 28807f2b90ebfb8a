// Stand-in for Infragistics.Shared.ResourceCustomizer: the table of texts that replace a control
// library's built-in strings (captions of its own dialogs and menus), keyed by the string's name.
using System.Collections.Generic;

namespace Infragistics.Shared
{
    public class ResourceCustomizer
    {
        private readonly Dictionary<string, string> customizedStrings = new Dictionary<string, string>();

        public void SetCustomizedString(string name, string customizedText)
        {
            customizedStrings[name] = customizedText;
        }
    }
}
