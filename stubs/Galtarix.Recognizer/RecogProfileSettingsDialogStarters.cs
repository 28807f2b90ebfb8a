// Stand-in for the maker's recognizer library Galtarix.Recognizer (not in this tree): the dialogs that the project
// settings open to edit a page or a zone recognition profile. Each names the profile and its recognizer and lets the
// profile's name be changed; a page profile's settings are shown on the settings control that its recognizer names
// (GetControlInfo: an assembly beside the program and a class implementing IPageRecogProfileControl, such as
// FineReader's; a recognizer that names none has only the name), which writes them to the profile on OK. The profile is
// edited in place (callers keep a copy to restore on Cancel). F1 asks the caller for help.
namespace Galtarix.Recognizer.View
{
    using System;
    using System.IO;
    using System.Reflection;
    using System.Windows.Forms;
    using Galtarix.Memphis.FR;
    using Galtarix.Memphis.Forms;

    public abstract class RecogProfileSettingsDialogStarter : Form
    {
        private readonly Label engineLabel = new Label { Dock = DockStyle.Top, Height = 24 };
        private readonly TextBox nameText = new TextBox { Dock = DockStyle.Top };
        private readonly int helpContextId;

        public event EventHandler<ShowHelpEventArgs> ShowHelp;

        protected RecogProfileSettingsDialogStarter(int helpContextId)
        {
            this.helpContextId = helpContextId;
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Right };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 30 };
            buttons.Controls.AddRange(new Control[] { ok, cancel });
            Controls.Add(nameText);
            Controls.Add(engineLabel);
            Controls.Add(buttons);
            AcceptButton = ok;
            CancelButton = cancel;
            KeyPreview = true;
            Width = 420;
            Height = 160;
            KeyDown += (s, e) => { if (e.KeyCode == Keys.F1) ShowHelp?.Invoke(this, new ShowHelpEventArgs(helpContextId)); };
            FormClosing += (s, e) =>
            {
                if (DialogResult == DialogResult.OK) TakeName();
                if (page == null) return;
                if (DialogResult == DialogResult.OK && pageModified) page.SaveChanges();
                Modified |= DialogResult == DialogResult.OK && pageModified;
                page.Deinit();
            };
        }

        private IPageRecogProfileControl page;
        private bool pageModified;

        /// <summary>Shows the settings control of the page profile's recognizer below its name, where it names one.</summary>
        protected void ShowPage(IMpsPageRecogProfile profile, MpsRecogProfiles profiles, string productName)
        {
            profile.GetControlInfo(out string dllName, out string className);
            if (string.IsNullOrEmpty(className)) return;
            page = (IPageRecogProfileControl)Assembly.Load(Path.GetFileNameWithoutExtension(dllName)).CreateInstance(className, false);
            var control = (Control)page;
            Width = Math.Max(Width, control.Width + 20);
            Height = Math.Max(Height, control.Height + 160);
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            control.BringToFront();
            page.Init(ref profile, profiles, productName);
            page.Modified += () => pageModified = true;
        }

        /// <summary>The profile that the dialog edits.</summary>
        public IMpsRecogProfile Profile { get; private set; }

        /// <summary>The dialog changed the profile (set when it closes with OK).</summary>
        public bool Modified { get; private set; }

        public bool AllowEngineChange { get; private set; }

        protected void Start(IMpsRecogProfile profile, bool allowEngineChange)
        {
            Profile = profile;
            AllowEngineChange = allowEngineChange;
            Text = profile == null ? string.Empty : profile.Name;
            engineLabel.Text = profile == null ? string.Empty : profile.Displayname + " (" + profile.ClassName + ")";
            nameText.Text = profile == null ? string.Empty : profile.Name;
        }

        private void TakeName()
        {
            if (Profile == null || Profile.Name == nameText.Text) return;
            Profile.Name = nameText.Text;
            Modified = true;
        }
    }

    /// <summary>Edits a page recognition profile.</summary>
    public class PageRecogProfileSettingsDialogStarter : RecogProfileSettingsDialogStarter
    {
        public PageRecogProfileSettingsDialogStarter()
            : base(1320)
        {
        }

        public void Init(MpsPageRecogProfileRegistry registry, IMpsRecogProfile profile, bool allowEngineChange, MpsRecogProfiles profiles, string productName)
        {
            Start(profile, allowEngineChange);
            ShowPage((IMpsPageRecogProfile)profile, profiles, productName);
        }
    }

    /// <summary>Edits a zone recognition profile.</summary>
    public class ZoneRecogProfileSettingsDialogStarter : RecogProfileSettingsDialogStarter
    {
        public ZoneRecogProfileSettingsDialogStarter()
            : base(1310)
        {
        }

        public void Init(MpsZoneRecogProfileRegistry registry, IMpsRecogProfile profile, bool allowEngineChange, bool showResultStrings, bool noFurtherRecognition, MpsRecogProfiles profiles)
        {
            Start(profile, allowEngineChange);
        }
    }
}
