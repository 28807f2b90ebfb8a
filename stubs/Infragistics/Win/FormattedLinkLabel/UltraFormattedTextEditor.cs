// Stand-in for Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor: a text editor whose Value is
// formatted text (markup of nested <font color="..."> tags, with &amp; &lt; &gt; and &edsp; for a blank), on
// the plain WinForms RichTextBox: it shows the text with each span in its colour; Text is the plain text. Setting
// Value, or the user's typing, raises TextChanged; EditInfo gives the caret and selection.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Infragistics.Win.FormattedLinkLabel
{
    public class UltraFormattedTextEditor : RichTextBox
    {
        private static readonly Regex Markup = new Regex("<font color=\"(?<color>[^\"]*)\">|</font>|(?<text>[^<]+)");
        private string value = string.Empty;
        private bool showing;

        public UltraFormattedTextEditor()
        {
            Multiline = false;
            EditInfo = new FormattedTextEditInfo(this);
        }

        public Appearance Appearance { get; set; } = new Appearance();

        public new UIElementBorderStyle BorderStyle { get; set; }

        public FormattedTextEditInfo EditInfo { get; }

        /// <summary>The formatted text; the user's typing makes it the typed text.</summary>
        public object Value
        {
            get { return value; }
            set
            {
                this.value = Convert.ToString(value) ?? string.Empty;
                Show(this.value);
            }
        }

        private void Show(string formatted)
        {
            showing = true;
            try
            {
                var runs = new List<KeyValuePair<string, Color>>();
                var colors = new Stack<Color>();
                colors.Push(ForeColor);
                foreach (Match part in Markup.Matches(formatted))
                {
                    if (part.Groups["color"].Success) colors.Push(Color.FromName(part.Groups["color"].Value));
                    else if (part.Groups["text"].Success) runs.Add(new KeyValuePair<string, Color>(Decode(part.Groups["text"].Value), colors.Peek()));
                    else if (colors.Count > 1) colors.Pop();
                }
                Clear();
                foreach (var run in runs)
                {
                    SelectionStart = TextLength;
                    SelectionLength = 0;
                    SelectionColor = run.Value;
                    SelectedText = run.Key;
                }
            }
            finally
            {
                showing = false;
            }
            OnTextChanged(EventArgs.Empty);
        }

        private static string Decode(string text)
        {
            return text.Replace("&edsp;", " ").Replace("&nbsp;", " ").Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&");
        }

        protected override void OnTextChanged(EventArgs e)
        {
            if (showing) return;
            if (!Text.Equals(Decode(Markup.Replace(value, m => m.Groups["text"].Success ? m.Value : string.Empty)))) value = Text.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;");
            base.OnTextChanged(e);
        }

        /// <summary>Kept as set.</summary>
        public UltraWinScrollBar.ScrollBarDisplayStyle ScrollBarDisplayStyle { get; set; }
    }

    /// <summary>The caret and selection of a formatted text editor.</summary>
    public class FormattedTextEditInfo
    {
        private readonly TextBoxBase editor;

        internal FormattedTextEditInfo(TextBoxBase editor)
        {
            this.editor = editor;
        }

        public int SelectionStart
        {
            get { return editor.SelectionStart; }
            set { editor.SelectionStart = value; }
        }

        public int SelectionLength
        {
            get { return editor.SelectionLength; }
            set { editor.SelectionLength = value; }
        }

        public void SelectAll()
        {
            editor.SelectAll();
        }
    }
}
