// Stand-in for the product's OEM assembly Galtarix.OEM.Product (not in this tree), which OEMInfo loads from the exe's
// folder: the product's names, registry section, versions and modules; its licence providers refuse.
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace Galtarix.OEM.Product
{
    /// <summary>
    /// The product's values that every program shares; each program's class adds its module's name,
    /// help folder and log file prefix.
    /// </summary>
    public abstract class ProductModule : IOEM_BaseRichClient
    {
        internal const string Product = "Galtarix Transformation";

        private readonly Licensing _license = new Licensing();
        private Form _splash;

        protected ProductModule(string moduleName, string moduleShortcutName, string logFilePrefix)
        {
            ModuleName = moduleName;
            ModuleShortcutName = moduleShortcutName;
            LogFilePrefix = logFilePrefix;
        }

        public Licensing License => _license;
        public string ProductName => Product;
        public string ModuleName { get; }
        public string ModuleShortcutName { get; }
        public string MsgBoxTitle => ProductName + " " + ModuleName;
        public string IntegratorName => "Galtarix";
        public string PlatformName => "Transformation";
        public string ProductGaltarixVersion => FileVersionInfo.GetVersionInfo(GetType().Assembly.Location).FileVersion;
        public string GaltarixVersion => ProductGaltarixVersion;
        public string ComponentGaltarixVersion => OEMInfo.ComponentGaltarixVersion;
        public string RegSection => "Transformation";
        public string LogFilePrefix { get; }
        public bool ShowLanguageLink => true;

        /// <summary>The help shipped beside the program.</summary>
        public string DefaultRootHostedHelp => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help");

        public void ShowSplash()
        {
            HideSplash();
            _splash = new Form
            {
                FormBorderStyle = FormBorderStyle.None,
                StartPosition = FormStartPosition.CenterScreen,
                Size = new Size(420, 160),
                ShowInTaskbar = false,
                TopMost = true
            };
            _splash.Controls.Add(new Label
            {
                Dock = DockStyle.Fill,
                TextAlign = ContentAlignment.MiddleCenter,
                Font = new Font(FontFamily.GenericSansSerif, 14f),
                Text = MsgBoxTitle + Environment.NewLine + ProductGaltarixVersion
            });
            _splash.Show();
            _splash.Refresh();
        }

        public void HideSplash()
        {
            if (_splash == null) return;
            _splash.Close();
            _splash = null;
        }

        public void ShowAbout(IWin32Window owner)
        {
            string text = string.Format("{0}{1}Version {2}{1}Components {3}", MsgBoxTitle, Environment.NewLine, ProductGaltarixVersion, ComponentGaltarixVersion);
            MessageBox.Show(owner, text, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
        }
    }
}
