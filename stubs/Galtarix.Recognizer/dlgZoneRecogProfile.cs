// Stand-in for the maker's recognizer library Galtarix.Recognizer (not in this tree): the dialog that edits a zone
// recognition profile. It names the zone and the profile and edits the texts that an OMR zone gives for a checked,
// unchecked and unsure box; the engine-specific settings of the profile are that library's own pages and are not
// rebuilt. The profile is edited in place (callers keep its DataXML to restore it on Cancel). F1 asks for help.
namespace Galtarix.Recognizer
{
    using System;
    using System.Windows.Forms;
    using Galtarix.Memphis.FR;
    using Galtarix.Memphis.Forms;

    public class dlgZoneRecogProfile : Form
    {
        public const int HelpContextId = 1310;

        private readonly Label profileLabel = new Label { Dock = DockStyle.Top, Height = 24 };
        private readonly CheckBox overrideCheck = new CheckBox { Dock = DockStyle.Top, Text = "Override result strings" };
        private readonly TextBox checkedText = new TextBox { Dock = DockStyle.Top };
        private readonly TextBox uncheckedText = new TextBox { Dock = DockStyle.Top };
        private readonly TextBox unsureText = new TextBox { Dock = DockStyle.Top };
        private readonly GroupBox resultStrings = new GroupBox { Dock = DockStyle.Top, Height = 130, Text = "Result strings (checked, unchecked, unsure)" };
        private bool overrideResultStrings;
        private string resultStringChecked = string.Empty, resultStringUnchecked = string.Empty, resultStringUnsure = string.Empty;

        public delegate void ShowHelpEventHandler(int topicId);

        public event ShowHelpEventHandler ShowHelp;

        public dlgZoneRecogProfile()
        {
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Right };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 30 };
            buttons.Controls.AddRange(new Control[] { ok, cancel });
            resultStrings.Controls.AddRange(new Control[] { unsureText, uncheckedText, checkedText, overrideCheck });
            Controls.Add(resultStrings);
            Controls.Add(profileLabel);
            Controls.Add(buttons);
            AcceptButton = ok;
            CancelButton = cancel;
            KeyPreview = true;
            Width = 420;
            Height = 260;
            KeyDown += (s, e) => { if (e.KeyCode == Keys.F1) ShowHelp?.Invoke(HelpContextId); };
            FormClosing += (s, e) => { if (DialogResult == DialogResult.OK) TakeResultStrings(); };
        }

        /// <summary>
        /// The profile to edit (from the zone recognizers' registry) and the zone's name; the result strings are
        /// offered where the zone may set them, and a check box matrix that is read no further keeps them fixed.
        /// allowEngineChange is kept as set (the engines' own pages are not here).
        /// </summary>
        public void Init(MpsZoneRecogProfileRegistry registry, IMpsRecogProfile profile, bool allowEngineChange, bool showResultStrings, bool noFurtherRecognition, string zoneName)
        {
            Profile = (IMpsZoneRecogProfile)profile;
            AllowEngineChange = allowEngineChange;
            Text = zoneName;
            profileLabel.Text = profile == null ? string.Empty : profile.Name;
            resultStrings.Enabled = showResultStrings && !noFurtherRecognition;
            overrideCheck.Checked = overrideResultStrings;
            checkedText.Text = resultStringChecked;
            uncheckedText.Text = resultStringUnchecked;
            unsureText.Text = resultStringUnsure;
        }

        public IMpsZoneRecogProfile Profile { get; private set; }

        public bool AllowEngineChange { get; private set; }

        /// <summary>The dialog changed something (set when it closes with OK).</summary>
        public bool Modified { get; private set; }

        public bool OverrideResultStrings { get => overrideResultStrings; set => overrideResultStrings = value; }

        public string ResultStringChecked { get => resultStringChecked; set => resultStringChecked = value ?? string.Empty; }

        public string ResultStringUnchecked { get => resultStringUnchecked; set => resultStringUnchecked = value ?? string.Empty; }

        public string ResultStringUnsure { get => resultStringUnsure; set => resultStringUnsure = value ?? string.Empty; }

        private void TakeResultStrings()
        {
            Modified |= overrideResultStrings != overrideCheck.Checked || resultStringChecked != checkedText.Text
                || resultStringUnchecked != uncheckedText.Text || resultStringUnsure != unsureText.Text;
            overrideResultStrings = overrideCheck.Checked;
            resultStringChecked = checkedText.Text;
            resultStringUnchecked = uncheckedText.Text;
            resultStringUnsure = unsureText.Text;
        }
    }
}
