namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// A site of the staging database's workstation table, holding the workstations that reported
	/// from it. The text form is the site name.
	/// </summary>
	public class clsSite
	{
		private string _name;
		private clsWorkstations _workstations = new clsWorkstations();

		public clsSite(string Name)
		{
			_name = Name;
		}

		public string Name
		{
			get { return _name; }
			set { _name = value; }
		}

		public clsWorkstations Workstations
		{
			get { return _workstations; }
		}

		/// <summary>
		/// Adds the workstation to this site and points it back at the site.
		/// </summary>
		public void AddWorkstation(clsWorkstation Workstation)
		{
			Workstation.Site = this;
			_workstations.Workstations.Add(Workstation);
		}

		public override string ToString()
		{
			return _name;
		}
	}
}
