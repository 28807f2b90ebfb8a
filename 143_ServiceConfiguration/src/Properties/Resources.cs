using System.Drawing;
using System.Resources;

namespace ServiceConfiguration.Properties
{
	/// <summary>
	/// The program's images. The help button's icon is in no file, so its lookup gives null.
	/// </summary>
	internal static class Resources
	{
		private static readonly ResourceManager ResourceManager = new ResourceManager("ServiceConfiguration.Properties.Resources", typeof(Resources).Assembly);

		internal static Bitmap Help_16_256 => (Bitmap)ResourceManager.GetObject("Help_16_256");
	}
}
