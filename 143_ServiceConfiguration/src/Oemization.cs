using System.IO;
using System.Reflection;
using Galtarix.OEM;

namespace ServiceConfiguration
{
	/// <summary>
	/// The server product's names and help for the window, from the product's OEM assembly beside
	/// the program.
	/// </summary>
	internal sealed class Oemization
	{
		private const string WebHelpModuleName = "Server";

		private const string RegHelpRootPath = "HelpRootPath";

		private static Oemization _instance;

		private readonly IOEM_Server _oemServer;

		private Oemization()
		{
			_oemServer = new OEMInfo().InitServerResources(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location));
		}

		public static Oemization Instance => _instance ?? (_instance = new Oemization());

		public string ProductName => _oemServer.ProductName;

		/// <summary>
		/// The server's web help at a topic; its root is the HelpRootPath value of the product's
		/// registry section.
		/// </summary>
		public void ShowHelp(int topicId)
		{
			Galtarix.Shared.modHelp.ShowWebHelp(topicId, WebHelpModuleName, Galtarix.Mailroom.Common.modMain.GetWebHelpRegistryPath(_oemServer.RegSection), RegHelpRootPath, _oemServer.MsgBoxTitle);
		}
	}
}
