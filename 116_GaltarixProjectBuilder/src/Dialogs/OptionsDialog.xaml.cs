/*
 * A modal options window whose title is the localized format string filled with the module name
 * from modMain.m_IOEM; its minimize and maximize boxes are hidden once the window handle exists.
 */
using System;
using System.Windows;
using Galtarix.Shared.WPF;

namespace Galtarix.ProjectBuilder.Dialogs
{
    /// <summary>
    /// Interaction logic for OptionsDialog.xaml
    /// </summary>
    public partial class OptionsDialog : Window
    {
        public OptionsDialog()
        {
            InitializeComponent();
            this.Title = string.Format(OptionsDialog_lng.Title, modMain.m_IOEM.ModuleName);
        }

        protected override void OnSourceInitialized(EventArgs e)
        {
            base.OnSourceInitialized(e);

            this.HideMinimizeAndMaximizeBoxes();
        }
    }
}
