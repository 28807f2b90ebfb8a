// Stand-in for Infragistics.Win.UltraWinToolTip.UltraToolTipInfo: the title, icon and text of one
// control's tooltip. With ToolTipTextStyle Formatted the shown text is ToolTipTextFormatted, whose
// <br/> tags break lines and whose other tags are dropped.
using System.Text.RegularExpressions;

namespace Infragistics.Win.UltraWinToolTip
{
    public class UltraToolTipInfo
    {
        public UltraToolTipInfo()
        {
            Appearance = new Appearance();
        }

        public UltraToolTipInfo(string toolTipText, ToolTipImage toolTipImage, string toolTipTitle, DefaultableBoolean enabled) : this()
        {
            ToolTipText = toolTipText;
            ToolTipImage = toolTipImage;
            ToolTipTitle = toolTipTitle;
        }

        public Appearance Appearance { get; }

        public string ToolTipTitle { get; set; }

        public string ToolTipText { get; set; }

        public string ToolTipTextFormatted { get; set; }

        public ToolTipTextStyle ToolTipTextStyle { get; set; }

        public ToolTipImage ToolTipImage { get; set; }

        internal string ShownText
        {
            get
            {
                if (ToolTipTextStyle != ToolTipTextStyle.Formatted)
                {
                    return ToolTipText ?? string.Empty;
                }

                string text = Regex.Replace(ToolTipTextFormatted ?? string.Empty, @"<br\s*/?>", "\n", RegexOptions.IgnoreCase);
                return Regex.Replace(text, "<[^>]*>", string.Empty);
            }
        }
    }
}
