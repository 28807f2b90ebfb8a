using System.Drawing;
using System.Reflection;
using System.Windows.Forms;
using Galtarix.Reporting.Configuration.Server.Properties;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// Shows the product, its version and copyright.
	/// </summary>
	public class AboutBox : Form
	{
		public AboutBox()
		{
			// The version shown is the one in this assembly's name, not the version of whatever
			// assembly started the process.
			Assembly assembly = typeof(AboutBox).Assembly;
			Text = AppResources.AboutCaption;
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(420, 170);

			PictureBox logo = new PictureBox { Image = Resources.About_Logo, Location = new Point(12, 12), Size = new Size(96, 96), SizeMode = PictureBoxSizeMode.Zoom };
			// The bold font is built from the form's own font, so it keeps that font's family and
			// size and only adds bold.
			Label product = new Label { Text = AppResources.AssemblyProduct, Location = new Point(120, 16), AutoSize = true, Font = new Font(Font, FontStyle.Bold) };
			// AboutVersion is a format string whose {0} receives the version, e.g. 1.2.0.0.
			Label version = new Label { Text = string.Format(AppResources.AboutVersion, assembly.GetName().Version), Location = new Point(120, 44), AutoSize = true };
			Label copyright = new Label { Text = AppResources.AssemblyCopyright, Location = new Point(120, 68), AutoSize = true };
			Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(330, 132) };
			// One button serves as both accept and cancel button, so Enter and Esc each close the
			// dialog with DialogResult.OK.
			AcceptButton = ok;
			CancelButton = ok;
			Controls.AddRange(new Control[] { logo, product, version, copyright, ok });
		}
	}
}
