/*
 * Holds one reporting configuration, made up of a staging database, a warehouse database, ETL
 * schedule settings and workstations, and writes it to and reads it from a Configuration.xml file
 * in a folder. The constructor creates each of the four lists with one element, and Save and
 * Reload use only index 0. Staging, warehouse and ETL items forward their PropertyChanged events
 * to this object. The folder last loaded from or saved to is kept apart from the editable
 * Location, and Save throws rather than write over an existing file in a different folder. Call
 * Reload to fill values from disk, because the constructor only checks whether the file exists.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Xml;
using System.ComponentModel;

namespace Galtarix.Reporting.Configuration.Server
{
	public class clsConfiguration : clsNotifyPropertyChangedBase
	{
		public const string CONFIG_FILE_NAME = "Configuration.xml";
		/// <summary>
		/// Passed both to Encryption.EncryptString in Save and to Encryption.DecryptString in
		/// Reload.
		/// </summary>
		public const string PASS_PHRASE = "<PASS_PHRASE>";
		private string _name;
		private string _location;
		private List<clsStagingDB> _stagingDB;
		private List<clsWarehouseDB> _warehouseDB;
		private List<clsEtlSetting> _etlSettings;
		private List<clsWorkstations> _workstations;
		/// <summary>
		/// Folder whose Configuration.xml backs this object; empty while nothing is on disk. Reload
		/// reads from it, and Save compares it with Location.
		/// </summary>
		private string _sourceLocation = "";

		public clsConfiguration(string Name, string Location)
		{
			string strFile = Path.Combine(Location, CONFIG_FILE_NAME);
			_name = Name;
			_location = Location;
			// Only an existing file makes the folder the source; field values stay at their
			// defaults until Reload is called.
			if (File.Exists(strFile))
				_sourceLocation = Location;
			else
				_sourceLocation = "";
			_stagingDB = new List<clsStagingDB>();
			_stagingDB.Add(new clsStagingDB());
			// Back-reference to the owning configuration for the staging, warehouse and
			// workstation items.
			_stagingDB[0].Configuration = this;
			_warehouseDB = new List<clsWarehouseDB>();
			_warehouseDB.Add(new clsWarehouseDB());
			_warehouseDB[0].Configuration = this;
			_etlSettings = new List<clsEtlSetting>();
			_etlSettings.Add(new clsEtlSetting());
			_workstations = new List<clsWorkstations>();
			_workstations.Add(new clsWorkstations());
			_workstations[0].Configuration = this;

			// Only these three items are subscribed, so changes inside workstations are not
			// forwarded.
			_stagingDB[0].PropertyChanged += new PropertyChangedEventHandler(clsConfiguration_PropertyChanged);
			_warehouseDB[0].PropertyChanged += new PropertyChangedEventHandler(clsConfiguration_PropertyChanged);
			_etlSettings[0].PropertyChanged += new PropertyChangedEventHandler(clsConfiguration_PropertyChanged);
		}

		public string SourceLocation
		{
			get { return _sourceLocation; }
		}

		private void clsConfiguration_PropertyChanged(object sender, PropertyChangedEventArgs e)
		{
			// Passes sender.ToString() rather than e.PropertyName, so listeners receive the
			// child's text, not the name of the property that changed.
			FirePropertyChanged(sender.ToString());
		}

		public string Name
		{
			get { return _name; }
			set
			{
				CheckPropertyChanged<string>("Name", ref _name, ref value);
			}
		}

		public string Location
		{
			get { return _location; }
			set
			{
				CheckPropertyChanged<string>("Location", ref _location, ref value);
			}
		}

		public List<clsStagingDB> StagingDB
		{
			get { return _stagingDB; }
		}

		public List<clsWarehouseDB> WarehouseDB
		{
			get { return _warehouseDB; }
		}

		public List<clsEtlSetting> ETLSettings
		{
			get { return _etlSettings; }
		}

		public List<clsWorkstations> Workstations
		{
			get { return _workstations; }
		}

		/// <summary>
		/// Replaces rather than appends: the list keeps exactly one item, and the new item is not
		/// subscribed to PropertyChanged.
		/// </summary>
		public void AddWorkstations(clsWorkstations Workstations)
		{
			_workstations.Clear();
			_workstations.Add(Workstations);
			_workstations[0].Configuration = this;
		}

		public void Save()
		{
			string strFile;
			XmlTextWriter xmlWriter;

			// Location must be non-blank and must name an existing folder; Save does not create
			// it.
			if ((_location.Trim() == "") || (!Directory.Exists(_location.Trim())))
				throw new Exception(string.Format(AppResources.InvalidConfigurationLocation, CONFIG_FILE_NAME, Name));
			strFile = Path.Combine(_location, CONFIG_FILE_NAME);
			// Example: source C:\A and Location C:\A means an overwrite is allowed; Location
			// changed to C:\B, where the file already exists, throws. A new configuration has an
			// empty source, so any existing file at Location throws.
			if ((_sourceLocation != Location) && File.Exists(strFile))
				throw new Exception(string.Format(AppResources.ConfigurationAlreadyExists, Location, _name));

			// Creates or truncates the file and writes UTF-8, indented one tab per level.
			xmlWriter = new XmlTextWriter(strFile, System.Text.Encoding.UTF8);
			xmlWriter.Formatting = Formatting.Indented;
			xmlWriter.IndentChar = '\t';
			xmlWriter.Indentation = 1;
			xmlWriter.WriteStartDocument();

			// Output shape: Configuration[@Name] contains Databases (Staging, Warehouse) and then
			// ETLSettings.
			xmlWriter.WriteStartElement("Configuration");
			xmlWriter.WriteAttributeString("Name", Name);

			xmlWriter.WriteStartElement("Databases");
			xmlWriter.WriteStartElement("Staging");
			// The enum name is written here and Reload parses it back from attribute 0 with
			// Enum.Parse.
			xmlWriter.WriteAttributeString("ServerType", StagingDB[0].DBServerType.ToString());
			// Server and Port are written for SQL Server and for Oracle Basic. Oracle TNS
			// writes only ConnectionType.
			if (StagingDB[0].DBServerType == clsDatabase.ServerType.MSSQL)
			{
				xmlWriter.WriteElementString("Server", StagingDB[0].Server);
				xmlWriter.WriteElementString("Port", StagingDB[0].Port);
			}
			else if ((StagingDB[0].DBServerType == clsDatabase.ServerType.Oracle) && (StagingDB[0].OracleConnectionType == clsDatabase.enOracleConnectionType.Basic))
			{
				xmlWriter.WriteElementString("ConnectionType", StagingDB[0].OracleConnectionType.ToString());
				xmlWriter.WriteElementString("Server", StagingDB[0].Server);
				xmlWriter.WriteElementString("Port", StagingDB[0].Port);
			}
			else if ((StagingDB[0].DBServerType == clsDatabase.ServerType.Oracle) && (StagingDB[0].OracleConnectionType == clsDatabase.enOracleConnectionType.TNS))
			{
				xmlWriter.WriteElementString("ConnectionType", StagingDB[0].OracleConnectionType.ToString());
			}
			// For SQL Server, credentials are written only when Windows authentication is off, and
			// UseSQLServerUser holds the negation of WindowsAuthentication; other server types
			// always write UserName and Password.
			if (StagingDB[0].DBServerType == clsDatabase.ServerType.MSSQL)
			{
				xmlWriter.WriteElementString("UseSQLServerUser", (!(StagingDB[0].WindowsAuthentication)).ToString());
				if (!(StagingDB[0].WindowsAuthentication))
				{
					xmlWriter.WriteElementString("UserName", StagingDB[0].UserName);
					xmlWriter.WriteStartElement("Password");
					// CDATA keeps the encrypted text exactly as produced, and Reload's ReadString
					// returns CDATA content, so no extra escaping is needed.
					xmlWriter.WriteCData(Encryption.EncryptString(StagingDB[0].Password, PASS_PHRASE));
					xmlWriter.WriteEndElement();
				}
			}
			else
			{
				xmlWriter.WriteElementString("UserName", StagingDB[0].UserName);
				xmlWriter.WriteStartElement("Password");
				xmlWriter.WriteCData(Encryption.EncryptString(StagingDB[0].Password, PASS_PHRASE));
				xmlWriter.WriteEndElement();
			}
			// The same DatabaseName is written as Database for SQL Server and as ServiceName for
			// Oracle, which also gets TargetSchema.
			if (StagingDB[0].DBServerType == clsDatabase.ServerType.MSSQL)
			{
				xmlWriter.WriteElementString("Database", StagingDB[0].DatabaseName);
			}
			else if (StagingDB[0].DBServerType == clsDatabase.ServerType.Oracle)
			{
				xmlWriter.WriteElementString("ServiceName", StagingDB[0].DatabaseName);
				xmlWriter.WriteElementString("TargetSchema", StagingDB[0].TargetShema);
			}
			xmlWriter.WriteEndElement();

			xmlWriter.WriteStartElement("Warehouse");
			xmlWriter.WriteAttributeString("ServerType", WarehouseDB[0].DBServerType.ToString());
			if (WarehouseDB[0].DBServerType == clsDatabase.ServerType.MSSQL)
			{
				xmlWriter.WriteElementString("Server", WarehouseDB[0].Server);
				xmlWriter.WriteElementString("Port", WarehouseDB[0].Port);
			}
			else if ((WarehouseDB[0].DBServerType == clsDatabase.ServerType.Oracle) && (WarehouseDB[0].OracleConnectionType == clsDatabase.enOracleConnectionType.Basic))
			{
				xmlWriter.WriteElementString("ConnectionType", WarehouseDB[0].OracleConnectionType.ToString());
				xmlWriter.WriteElementString("Server", WarehouseDB[0].Server);
				xmlWriter.WriteElementString("Port", WarehouseDB[0].Port);
			}
			else if ((WarehouseDB[0].DBServerType == clsDatabase.ServerType.Oracle) && (WarehouseDB[0].OracleConnectionType == clsDatabase.enOracleConnectionType.TNS))
			{
				xmlWriter.WriteElementString("ConnectionType", WarehouseDB[0].OracleConnectionType.ToString());
			}
			if (WarehouseDB[0].DBServerType ==  clsDatabase.ServerType.MSSQL)
			{
				xmlWriter.WriteElementString("UseSQLServerUser", (!(WarehouseDB[0].WindowsAuthentication)).ToString());
				if (!(WarehouseDB[0].WindowsAuthentication))
				{
					xmlWriter.WriteElementString("UserName", WarehouseDB[0].UserName);
					xmlWriter.WriteStartElement("Password");
					xmlWriter.WriteCData(Encryption.EncryptString(WarehouseDB[0].Password, PASS_PHRASE));
					xmlWriter.WriteEndElement();
				}
			}
			else
			{
				xmlWriter.WriteElementString("UserName", WarehouseDB[0].UserName);
				xmlWriter.WriteStartElement("Password");
				xmlWriter.WriteCData(Encryption.EncryptString(WarehouseDB[0].Password, PASS_PHRASE));
				xmlWriter.WriteEndElement();
			}
			if (WarehouseDB[0].DBServerType == clsDatabase.ServerType.MSSQL)
			{
				xmlWriter.WriteElementString("Database", WarehouseDB[0].DatabaseName);
			}
			else if (WarehouseDB[0].DBServerType == clsDatabase.ServerType.Oracle)
			{
				xmlWriter.WriteElementString("ServiceName", WarehouseDB[0].DatabaseName);
				xmlWriter.WriteElementString("TargetSchema", WarehouseDB[0].TargetShema);
			}
			xmlWriter.WriteEndElement();
			// The first call closes Warehouse and the second closes Databases, so ETLSettings
			// becomes a sibling of Databases.
			xmlWriter.WriteEndElement();

			xmlWriter.WriteStartElement("ETLSettings");
			// TimeSpan text such as 02:30:00 is what Reload later parses with Convert.ToDateTime
			// and reduces to TimeOfDay.
			xmlWriter.WriteElementString("RunDailyFrom", ETLSettings[0].TimeFrom.ToString());
			xmlWriter.WriteElementString("RunDailyTo", ETLSettings[0].TimeTo.ToString());
			xmlWriter.WriteElementString("WaitTimeBetweenJobs", ETLSettings[0].WaitTime);
			xmlWriter.WriteElementString("PurgeInterval", ETLSettings[0].PurgeInterval);
			xmlWriter.WriteStartElement("URLs");
			// Each URL becomes its own URL element, in list order.
			foreach (string url in ETLSettings[0].WSAUrls)
			{
				xmlWriter.WriteElementString("URL", url);
			}
			xmlWriter.WriteEndElement();
			xmlWriter.WriteEndElement();

			xmlWriter.WriteEndElement();
			xmlWriter.WriteEndDocument();
			xmlWriter.Close();
			xmlWriter = null;
			// Statuses change only after the writer has closed, so a write that throws leaves them
			// as they were.
			_stagingDB[0].Status = enStatus.Saved;
			_warehouseDB[0].Status = enStatus.Saved;
			_etlSettings[0].Status = enStatus.Saved;
			Status = enStatus.Saved;
			// From now on this folder is the source, so later saves to it pass the existence
			// check.
			_sourceLocation = _location;
		}

		public void Reload()
		{
			string strFile;

			// Reads from the source folder, not Location; when the source is empty, Path.Combine
			// yields just the file name, which resolves against the working directory.
			strFile = Path.Combine(_sourceLocation, CONFIG_FILE_NAME);
			if (!File.Exists(strFile))
				throw new Exception(string.Format(AppResources.FolderWihoutXMLFile, _sourceLocation, CONFIG_FILE_NAME));
			using (XmlReader reader = XmlReader.Create(strFile))
			{
				bool isStaging = false;
				bool isWarehouse = false;
				bool isEtl = false;
				// URLs are cleared because they are appended as they are read; other fields are
				// set only when their element appears, so values missing from the file keep their
				// previous values.
				_etlSettings[0].WSAUrls.Clear();
				// Forward-only scan: the three flags record whether the last Staging, Warehouse or
				// ETLSettings element seen opened the current section, and shared names such as
				// Server or Password go to that section.
				while (reader.Read())
				{
					if (reader.NodeType == XmlNodeType.Element)
					{
						// Name is taken from the first attribute by position, which matches Save
						// writing only Name.
						if (reader.Name == "Configuration")
							_name = reader.GetAttribute(0);
						if (reader.Name == "Staging")
						{
							_stagingDB[0].DBServerType = (clsDatabase.ServerType)Enum.Parse(typeof(clsDatabase.ServerType), reader.GetAttribute(0));
							isStaging = true;
							isWarehouse = false;
							isEtl = false;
						}
						if (reader.Name == "Warehouse")
						{
							_warehouseDB[0].DBServerType = (clsDatabase.ServerType)Enum.Parse(typeof(clsDatabase.ServerType), reader.GetAttribute(0));
							isStaging = false;
							isWarehouse = true;
							isEtl = false;
						}
						if (reader.Name == "ConnectionType")
						{
							if (isStaging)
								_stagingDB[0].OracleConnectionType = (clsDatabase.enOracleConnectionType)Enum.Parse(typeof(clsDatabase.enOracleConnectionType), reader.ReadString());
							else if (isWarehouse)
								_warehouseDB[0].OracleConnectionType = (clsDatabase.enOracleConnectionType)Enum.Parse(typeof(clsDatabase.enOracleConnectionType), reader.ReadString());
						}

						if (reader.Name == "Server")
						{
							if (isStaging)
								_stagingDB[0].Server = reader.ReadString();
							else if (isWarehouse)
								_warehouseDB[0].Server = reader.ReadString();
						}
						if (reader.Name == "Port")
						{
							if (isStaging)
								_stagingDB[0].Port = reader.ReadString();
							else if (isWarehouse)
								_warehouseDB[0].Port = reader.ReadString();
						}
						if (reader.Name == "UseSQLServerUser")
						{
							// The file stores the inverse, so "True" read here sets
							// WindowsAuthentication to false.
							if (isStaging)
								_stagingDB[0].WindowsAuthentication = !Convert.ToBoolean(reader.ReadString());
							else if (isWarehouse)
								_warehouseDB[0].WindowsAuthentication = !Convert.ToBoolean(reader.ReadString());
						}
						if (reader.Name == "UserName")
						{
							if (isStaging)
								_stagingDB[0].UserName = reader.ReadString();
							else if (isWarehouse)
								_warehouseDB[0].UserName = reader.ReadString();
						}
						if (reader.Name == "Password")
						{
							// Decrypted with the same pass phrase constant that Save used to
							// encrypt.
							if (isStaging)
								_stagingDB[0].Password = Encryption.DecryptString(reader.ReadString(), PASS_PHRASE);
							else if (isWarehouse)
								_warehouseDB[0].Password = Encryption.DecryptString(reader.ReadString(), PASS_PHRASE);
						}
						if (reader.Name == "Database")
						{
							if (isStaging)
								_stagingDB[0].DatabaseName = reader.ReadString();
							else if (isWarehouse)
								_warehouseDB[0].DatabaseName = reader.ReadString();
						}
						// ServiceName and Database both fill DatabaseName, mirroring Save's choice
						// by server type.
						if (reader.Name == "ServiceName")
						{
							if (isStaging)
								_stagingDB[0].DatabaseName = reader.ReadString();
							else if (isWarehouse)
								_warehouseDB[0].DatabaseName = reader.ReadString();
						}
						if (reader.Name == "TargetSchema")
						{
							if (isStaging)
								_stagingDB[0].TargetShema = reader.ReadString();
							else if (isWarehouse)
								_warehouseDB[0].TargetShema = reader.ReadString();
						}
						if (reader.Name == "ETLSettings")
						{
							isEtl = true;
							isStaging = false;
							isWarehouse = false;
						}
						// Example: "02:30:00" parses to today at 02:30, and TimeOfDay keeps
						// 02:30:00.
						if (reader.Name == "RunDailyFrom")
						{
							if (isEtl)
								_etlSettings[0].TimeFrom = Convert.ToDateTime(reader.ReadString()).TimeOfDay;
						}
						if (reader.Name == "RunDailyTo")
						{
							if (isEtl)
								_etlSettings[0].TimeTo = Convert.ToDateTime(reader.ReadString()).TimeOfDay;
						}
						if (reader.Name == "WaitTimeBetweenJobs")
						{
							if (isEtl)
								_etlSettings[0].WaitTime = reader.ReadString();
						}
						if (reader.Name == "PurgeInterval")
						{
							if (isEtl)
								_etlSettings[0].PurgeInterval = reader.ReadString();
						}
						if (reader.Name == "URL")
						{
							if (isEtl)
							{
								string url = reader.ReadString();
								_etlSettings[0].WSAUrls.Add(url);
							}
						}
					}
				}
			}
			// Resets Location to the folder just read, discarding any unsaved edit to Location.
			_location = _sourceLocation;
			_stagingDB[0].Status = enStatus.Loaded;
			_warehouseDB[0].Status = enStatus.Loaded;
			_etlSettings[0].Status = enStatus.Loaded;
			// Save writes no workstation data, so this only clears their error flag.
			_workstations[0].IsError = false;
			Status = enStatus.Loaded;
		}

		public override string ToString()
		{
			return _name;
		}
	}
}
