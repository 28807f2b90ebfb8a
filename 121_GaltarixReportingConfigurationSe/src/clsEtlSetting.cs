using System;
using System.Collections.Generic;
using System.Net;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// The ETL agent's settings of a configuration: the daily window in which new ETL jobs start,
	/// the minutes to wait between jobs, the days after which field data is purged, and the web
	/// service URLs the agent pulls messages from. The agent reads them from Configuration.xml.
	/// </summary>
	public class clsEtlSetting : clsNotifyPropertyChangedBase
	{
		private TimeSpan _timeFrom = TimeSpan.Zero;
		private TimeSpan _timeTo = new TimeSpan(23, 59, 59);
		private string _waitTime = "10";
		private string _purgeInterval = "0";
		private List<string> _wsaUrls = new List<string>();

		public TimeSpan TimeFrom
		{
			get { return _timeFrom; }
			set { CheckPropertyChanged<TimeSpan>("TimeFrom", ref _timeFrom, ref value); }
		}

		public TimeSpan TimeTo
		{
			get { return _timeTo; }
			set { CheckPropertyChanged<TimeSpan>("TimeTo", ref _timeTo, ref value); }
		}

		/// <summary>
		/// Minutes between two ETL jobs.
		/// </summary>
		public string WaitTime
		{
			get { return _waitTime; }
			set { CheckPropertyChanged<string>("WaitTime", ref _waitTime, ref value); }
		}

		/// <summary>
		/// Days after which field data is purged; 0 keeps it.
		/// </summary>
		public string PurgeInterval
		{
			get { return _purgeInterval; }
			set { CheckPropertyChanged<string>("PurgeInterval", ref _purgeInterval, ref value); }
		}

		/// <summary>
		/// The list is changed in place; whoever changes it raises PropertyChanged("WSAUrls").
		/// </summary>
		public List<string> WSAUrls
		{
			get { return _wsaUrls; }
		}

		/// <summary>
		/// Both intervals are whole numbers of at least 0, the times lie within a day, and there is
		/// at least one URL, each an absolute http or https address.
		/// </summary>
		public bool Validate()
		{
			int n;
			if (!int.TryParse(_waitTime, out n) || n < 0)
				return false;
			if (!int.TryParse(_purgeInterval, out n) || n < 0)
				return false;
			if (_timeFrom < TimeSpan.Zero || _timeFrom >= TimeSpan.FromDays(1) || _timeTo < TimeSpan.Zero || _timeTo >= TimeSpan.FromDays(1))
				return false;
			if (_wsaUrls.Count == 0)
				return false;
			foreach (string url in _wsaUrls)
			{
				if (!IsWebAddress(url))
					return false;
			}
			return true;
		}

		/// <summary>
		/// Requests the web service address that the agent pulls messages from. True when the
		/// server answers; a failure is thrown with the server's or the network's message.
		/// </summary>
		public bool TestETL(string URL)
		{
			if (!IsWebAddress(URL))
				throw new Exception(string.Format(AppResources.InvalidURL, URL));
			HttpWebRequest request = (HttpWebRequest)WebRequest.Create(URL);
			request.Timeout = 30000;
			request.UseDefaultCredentials = true;
			using (WebResponse response = request.GetResponse())
			{
				return true;
			}
		}

		internal static bool IsWebAddress(string URL)
		{
			Uri uri;
			return Uri.TryCreate((URL ?? "").Trim(), UriKind.Absolute, out uri) && (uri.Scheme == Uri.UriSchemeHttp || uri.Scheme == Uri.UriSchemeHttps);
		}

		public override string ToString()
		{
			return AppResources.DisplayNameETLAgent;
		}
	}
}
