/*
 * Turns on visual styles and GDI text drawing, then runs MainForm until closed.
 */
using System;
using System.Windows.Forms;

namespace ServiceConfiguration
{
	internal static class Program
	{
		[STAThread]
		private static void Main()
		{
			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(false);
			Application.Run(new MainForm());
		}
	}
}
