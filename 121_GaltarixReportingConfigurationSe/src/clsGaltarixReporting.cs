using System.Collections.Generic;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// The root of the tree: the open configurations and the tools. Each list holds exactly one
	/// entry, which the form reaches as Configurations[0] and Tools[0].
	/// </summary>
	class clsGaltarixReporting
	{
		private List<clsConfigurations> _configurations;
		private List<clsTools> _tools;

		public clsGaltarixReporting()
		{
			_configurations = new List<clsConfigurations>();
			_configurations.Add(new clsConfigurations());
			_tools = new List<clsTools>();
			_tools.Add(new clsTools());
			_tools[0].WSAServerTool.Add(new clsWSAServerTool());
		}

		public List<clsConfigurations> Configurations
		{
			get { return _configurations; }
		}

		public List<clsTools> Tools
		{
			get { return _tools; }
		}

		public override string ToString()
		{
			return AppResources.AssemblyProduct;
		}
	}
}
