// Stand-in for Infragistics.Win.FontData: the font settings of an Appearance (name, size, bold, underline),
// each left empty to take the control's own font.

namespace Infragistics.Win
{
    public class FontData
    {
        /// <summary>"True", "False" or "Default".</summary>
        public string BoldAsString { get; set; } = "Default";

        public string Name { get; set; }

        public float SizeInPoints { get; set; }

        public DefaultableBoolean Underline { get; set; }

        public DefaultableBoolean Bold
        {
            get { return BoldAsString == "True" ? DefaultableBoolean.True : BoldAsString == "False" ? DefaultableBoolean.False : DefaultableBoolean.Default; }
            set { BoldAsString = value.ToString(); }
        }

        public string ItalicAsString { get; set; } = "Default";

        public string StrikeoutAsString { get; set; } = "Default";

        public string UnderlineAsString { get; set; } = "Default";
    }
}
