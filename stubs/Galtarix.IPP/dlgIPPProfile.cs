// Stand-in for the image cleanup dialogs library Galtarix.IPP (no file of the suite holds it): the dialog that edits
// an image cleanup profile's preprocessing steps. It lists the steps of the profile and removes the selected one;
// adding and setting up steps is that library's own work and is not rebuilt. F1 asks the caller for help.
namespace Galtarix.IPP
{
    using System;
    using System.Windows.Forms;
    using Galtarix.Memphis.Forms;

    public class dlgIPPProfile : Form
    {
        public const int HelpContextId = 1300;

        protected readonly ListBox StepList = new ListBox { Dock = DockStyle.Fill };
        private readonly Button removeButton = new Button { Text = "Remove", Dock = DockStyle.Right };
        private MpsImagePreprocessing ipp;

        public event ShowHelpEventHandler ShowHelp;

        public delegate void ShowHelpEventHandler(int topicId);

        public dlgIPPProfile()
        {
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Right };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Dock = DockStyle.Right };
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 30 };
            buttons.Controls.AddRange(new Control[] { removeButton, ok, cancel });
            Controls.Add(StepList);
            Controls.Add(buttons);
            AcceptButton = ok;
            CancelButton = cancel;
            KeyPreview = true;
            Width = 400;
            Height = 300;
            removeButton.Click += (s, e) => RemoveSelectedStep();
            KeyDown += (s, e) => { if (e.KeyCode == Keys.F1) ShowHelp?.Invoke(HelpContextId); };
        }

        /// <summary>The preprocessing steps that the dialog edits in place.</summary>
        public MpsImagePreprocessing IPP
        {
            get => ipp;
            set { ipp = value; FillSteps(); }
        }

        private void FillSteps()
        {
            StepList.Items.Clear();
            if (ipp == null) return;
            for (int i = 0; i < ipp.GetPrepMethodCount(); i++) StepList.Items.Add(ipp.GetPrepMethod(i).Name);
        }

        private void RemoveSelectedStep()
        {
            if (ipp == null || StepList.SelectedIndex < 0) return;
            ipp.DeletePrepMethod(StepList.SelectedIndex);
            FillSteps();
        }
    }
}
