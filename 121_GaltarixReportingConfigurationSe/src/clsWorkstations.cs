using System.Collections.Generic;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// The client computers of a configuration, as found in its staging database: the sites, and
	/// all workstations of those sites. A site holds one of these for its own workstations.
	/// </summary>
	public class clsWorkstations
	{
		private List<clsSite> _sites = new List<clsSite>();
		private List<clsWorkstation> _workstations = new List<clsWorkstation>();
		private clsConfiguration _configuration;
		private bool _isError;

		public clsConfiguration Configuration
		{
			get { return _configuration; }
			set { _configuration = value; }
		}

		public List<clsSite> Sites
		{
			get { return _sites; }
		}

		public List<clsWorkstation> Workstations
		{
			get { return _workstations; }
		}

		/// <summary>
		/// Set when loading failed; the tree shows the node in red while it has no children.
		/// </summary>
		public bool IsError
		{
			get { return _isError; }
			set { _isError = value; }
		}

		/// <summary>
		/// Reads the sites and workstations from the configuration's staging database. A failure
		/// leaves the lists as they were and is thrown on.
		/// </summary>
		public void LoadWorkstations()
		{
			List<clsSite> sites = _configuration.StagingDB[0].LoadWorkstations();
			_sites = sites;
			_workstations = new List<clsWorkstation>();
			foreach (clsSite site in sites)
			{
				_workstations.AddRange(site.Workstations.Workstations);
			}
			_isError = false;
		}

		public override string ToString()
		{
			return AppResources.DisplayNameClientComputers;
		}
	}
}
