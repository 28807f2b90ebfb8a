/*
 * Holds a named list of clsWSAServerTool entries. The name starts as a localized resource string,
 * and ToString returns it.
 */
using System.Collections.Generic;

namespace Galtarix.Reporting.Configuration.Server
{
	class clsTools
	{
		private string _name;
		private List<clsWSAServerTool> _wsaServerTool;

		public clsTools() 
		{
			_name = AppResources.DisplayNameTools;
			_wsaServerTool = new List<clsWSAServerTool>();
		}

		public string Name
		{
			get { return _name; }
			set { _name = value; }
		}

		public List<clsWSAServerTool> WSAServerTool
		{
			get { return _wsaServerTool; }
			set { _wsaServerTool = value; }
		}

		public override string ToString()
		{
			return _name;
		}

	}
}
