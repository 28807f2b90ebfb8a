using System;
using System.Drawing;
using System.Windows.Forms;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// The window shown while the main form starts. ShowSplashScreen runs it on the calling thread
	/// (clsSplashScreen starts a background thread for it); CloseSplashScreen may come from any
	/// thread, also before the window is up.
	/// </summary>
	public class SplashScreen : Form
	{
		private bool _closeRequested;

		public SplashScreen()
		{
			FormBorderStyle = FormBorderStyle.None;
			StartPosition = FormStartPosition.CenterScreen;
			ShowInTaskbar = false;
			ClientSize = new Size(360, 120);
			BackColor = Color.White;
			Controls.Add(new Label
			{
				Text = AppResources.AssemblyProduct + Environment.NewLine + AppResources.SplashLoading,
				Dock = DockStyle.Fill,
				TextAlign = ContentAlignment.MiddleCenter,
				Font = new Font(Font.FontFamily, 11f)
			});
		}

		public void ShowSplashScreen()
		{
			Application.Run(this);
		}

		public void CloseSplashScreen()
		{
			lock (this)
			{
				_closeRequested = true;
				if (!IsHandleCreated)
					return;
			}
			BeginInvoke(new MethodInvoker(Close));
		}

		protected override void OnShown(EventArgs e)
		{
			base.OnShown(e);
			lock (this)
			{
				if (_closeRequested)
					BeginInvoke(new MethodInvoker(Close));
			}
		}
	}
}
