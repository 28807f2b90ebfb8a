using System;
using System.IO;
using System.Net;
using System.Xml;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// The web service (WSA) the reporting clients of this machine send their data to. Connect
	/// checks the address, with credentials where the server asks for them; Save registers it for
	/// the application id in the clients' targets.xml (&lt;targets&gt;&lt;target appId="..."&gt;url
	/// &lt;/target&gt;&lt;/targets&gt;) in the reporting client's configuration folder.
	/// </summary>
	public class clsWSAServerTool : clsNotifyPropertyChangedBase
	{
		public const string TARGETS_FILE_NAME = "targets.xml";

		private string _wsaUrl = "";
		private string _appId = "";
		private string _configurationFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Galtarix", "Reporting", "Client", "Configuration");

		public string WSAUrl
		{
			get { return _wsaUrl; }
			set { CheckPropertyChanged<string>("WSAUrl", ref _wsaUrl, ref value); }
		}

		/// <summary>
		/// The application whose reporting data goes to this address; empty for every application
		/// without an address of its own.
		/// </summary>
		public string AppId
		{
			get { return _appId; }
			set { CheckPropertyChanged<string>("AppId", ref _appId, ref value); }
		}

		/// <summary>
		/// The folder of targets.xml.
		/// </summary>
		public string ConfigurationFolder
		{
			get { return _configurationFolder; }
			set { _configurationFolder = value; }
		}

		public bool IsValidUrl()
		{
			return clsEtlSetting.IsWebAddress(_wsaUrl);
		}

		/// <summary>
		/// Requests the service description of the address. Returns false when the server asks for
		/// credentials that were not given or not accepted; other failures are thrown.
		/// </summary>
		public bool Connect(string User, string Password)
		{
			HttpWebRequest request = (HttpWebRequest)WebRequest.Create(_wsaUrl.Trim() + "?wsdl");
			request.Timeout = 30000;
			if (!string.IsNullOrEmpty(User))
				request.Credentials = new NetworkCredential(User, Password);
			else
				request.UseDefaultCredentials = true;
			try
			{
				using (request.GetResponse())
				{
					return true;
				}
			}
			catch (WebException ex)
			{
				HttpWebResponse response = ex.Response as HttpWebResponse;
				if (response != null && response.StatusCode == HttpStatusCode.Unauthorized)
					return false;
				throw;
			}
		}

		/// <summary>
		/// Writes the address as the target of the application id into targets.xml, keeping the
		/// targets of other applications. Returns the file written.
		/// </summary>
		public string Save()
		{
			if (!IsValidUrl())
				throw new Exception(string.Format(AppResources.InvalidURL, _wsaUrl));
			Directory.CreateDirectory(_configurationFolder);
			string file = Path.Combine(_configurationFolder, TARGETS_FILE_NAME);
			XmlDocument doc = new XmlDocument { XmlResolver = null };
			if (File.Exists(file))
				doc.Load(file);
			else
				doc.AppendChild(doc.CreateElement("targets"));

			XmlElement target = null;
			foreach (XmlElement element in doc.DocumentElement.GetElementsByTagName("target"))
			{
				if (element.GetAttribute("appId") == _appId)
				{
					target = element;
					break;
				}
			}
			if (target == null)
			{
				target = doc.CreateElement("target");
				target.SetAttribute("appId", _appId);
				doc.DocumentElement.AppendChild(target);
			}
			target.InnerText = _wsaUrl.Trim();
			doc.Save(file);
			Status = enStatus.Saved;
			return file;
		}

		public override string ToString()
		{
			return AppResources.DisplayNameWSAServer;
		}
	}
}
