using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace Galtarix.Reporting.Configuration.Server
{
	/// <summary>
	/// Edits a staging or warehouse database of a configuration: server type (SQL Server or
	/// Oracle, basic or TNS), server, port, authentication, user, password, database (or service
	/// name) and target schema. After each change it tells the form which ribbon commands apply:
	/// loading servers and listing databases need SQL Server, a test needs complete settings.
	/// </summary>
	public partial class ctlDatabase : UserControl
	{
		public delegate void onOnGetListOfDBValidateHandler(bool value);
		public delegate void onOnTestDatabaseValidateHandler(bool value);
		public delegate void onOnGetListOfServersValidateHandler(bool value);

		public event onOnGetListOfDBValidateHandler onOnGetListOfDBValidate;
		public event onOnTestDatabaseValidateHandler onOnTestDatabaseValidate;
		public event onOnGetListOfServersValidateHandler onOnGetListOfServersValidate;

		private clsDatabase _database;
		private bool _loading;

		public ctlDatabase()
		{
			InitializeComponent();
			cboServerType.Items.AddRange(new object[] { clsDatabase.ServerType.MSSQL, clsDatabase.ServerType.Oracle });
			cboConnectionType.Items.AddRange(new object[] { clsDatabase.enOracleConnectionType.Basic, clsDatabase.enOracleConnectionType.TNS });
		}

		public clsDatabase Database
		{
			get { return _database; }
			set
			{
				_database = value;
				ShowDatabase();
			}
		}

		/// <summary>
		/// Offers the servers of an earlier load in the server list.
		/// </summary>
		public void LoadAvailableServers(List<string> Servers)
		{
			cboServer.Items.Clear();
			foreach (string server in Servers)
				cboServer.Items.Add(server);
		}

		/// <summary>
		/// Looks for the SQL Servers of the network, offers them in the server list and returns
		/// them ("server" or "server\instance").
		/// </summary>
		public List<string> LoadAvailableServers()
		{
			List<string> servers = new List<string>();
			DbProviderFactory factory = DbProviderFactories.GetFactory("System.Data.SqlClient");
			DataTable sources = factory.CreateDataSourceEnumerator().GetDataSources();
			foreach (DataRow row in sources.Rows)
			{
				string server = row["ServerName"].ToString();
				string instance = row["InstanceName"] == DBNull.Value ? "" : row["InstanceName"].ToString();
				servers.Add(instance == "" ? server : server + "\\" + instance);
			}
			servers.Sort(StringComparer.OrdinalIgnoreCase);
			LoadAvailableServers(servers);
			return servers;
		}

		/// <summary>
		/// Fills the database list with the databases of the SQL Server.
		/// </summary>
		public void GetListOfDatabases()
		{
			try
			{
				List<string> databases = _database.GetSQLDatabases();
				cboDatabase.Items.Clear();
				foreach (string name in databases)
					cboDatabase.Items.Add(name);
				cboDatabase.DroppedDown = cboDatabase.Items.Count > 0;
			}
			catch (Exception ex)
			{
				XtraMessageBox.Show(ex.Message, AppResources.ConnectToServerCaption, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Connects and tells whether the database is of the expected kind (staging or
		/// warehouse), of the other kind, or of neither.
		/// </summary>
		public void TestConnection()
		{
			try
			{
				clsDatabase.TypeDB found = _database.TestConnection();
				if (found == _database.Type)
				{
					XtraMessageBox.Show(AppResources.ConnectionOK, AppResources.ConnectToServerCaption, MessageBoxButtons.OK, MessageBoxIcon.Information);
				}
				else
				{
					string warning;
					if (_database.Type == clsDatabase.TypeDB.Staging)
						warning = found == clsDatabase.TypeDB.Warehouse ? AppResources.WarningWarehouseToStaging : string.Format(AppResources.WarningUnknownToStaging, _database._db_user);
					else
						warning = found == clsDatabase.TypeDB.Staging ? AppResources.WarningStagingToWarehouse : string.Format(AppResources.WarningUnknownToWarehouse, _database._db_user);
					XtraMessageBox.Show(warning, AppResources.ConnectToServerCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
			}
			catch (Exception ex)
			{
				XtraMessageBox.Show(ex.Message, AppResources.ConnectToServerCaption, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Takes the authentication, user and password of the configuration's other database.
		/// </summary>
		public void CopyCredentilas()
		{
			clsDatabase other = OtherDatabase();
			_database.WindowsAuthentication = other.WindowsAuthentication;
			_database.UserName = other.UserName;
			_database.Password = other.Password;
			ShowDatabase();
		}

		/// <summary>
		/// Takes the settings of the configuration's other database (server type, connection type,
		/// server, port, authentication, user, password and target schema); the database name
		/// stays.
		/// </summary>
		public void CopyConfiguration()
		{
			clsDatabase other = OtherDatabase();
			string databaseName = _database.DatabaseName;
			_database.DBServerType = other.DBServerType;
			_database.OracleConnectionType = other.OracleConnectionType;
			_database.Server = other.Server;
			_database.Port = other.Port;
			_database.WindowsAuthentication = other.WindowsAuthentication;
			_database.UserName = other.UserName;
			_database.Password = other.Password;
			_database.TargetShema = other.TargetShema;
			_database.DatabaseName = databaseName;
			ShowDatabase();
		}

		private clsDatabase OtherDatabase()
		{
			if (_database is clsStagingDB)
				return _database.Configuration.WarehouseDB[0];
			return _database.Configuration.StagingDB[0];
		}

		private void ShowDatabase()
		{
			_loading = true;
			try
			{
				lblDescription.Text = _database.Description;
				cboServerType.SelectedItem = _database.DBServerType;
				cboConnectionType.SelectedItem = _database.OracleConnectionType;
				cboServer.Text = _database.Server;
				txtPort.Text = _database.Port;
				chkWindowsAuthentication.Checked = _database.WindowsAuthentication;
				txtUser.Text = _database.UserName;
				txtPassword.Text = _database.Password;
				cboDatabase.Text = _database.DatabaseName;
				txtTargetSchema.Text = _database.TargetShema;
			}
			finally
			{
				_loading = false;
			}
			EnableFields();
		}

		/// <summary>
		/// Shows the fields that apply to the server type and reports which commands apply.
		/// </summary>
		private void EnableFields()
		{
			bool oracle = _database.DBServerType == clsDatabase.ServerType.Oracle;
			bool tns = oracle && _database.OracleConnectionType == clsDatabase.enOracleConnectionType.TNS;
			cboConnectionType.Enabled = oracle;
			cboServer.Enabled = !tns;
			txtPort.Enabled = !tns;
			chkWindowsAuthentication.Enabled = !oracle;
			bool credentials = oracle || !_database.WindowsAuthentication;
			txtUser.Enabled = credentials;
			txtPassword.Enabled = credentials;
			txtTargetSchema.Enabled = oracle;
			lblDatabase.Text = oracle ? "Service name:" : "Database:";

			bool sqlServer = !oracle;
			if (onOnGetListOfServersValidate != null)
				onOnGetListOfServersValidate(sqlServer);
			if (onOnGetListOfDBValidate != null)
				onOnGetListOfDBValidate(sqlServer && _database.Server != "" && (_database.WindowsAuthentication || _database.UserName != ""));
			if (onOnTestDatabaseValidate != null)
				onOnTestDatabaseValidate(_database.Validate());
		}

		private void FieldChanged(object sender, EventArgs e)
		{
			if (_loading || _database == null)
				return;
			if (sender == cboServerType && cboServerType.SelectedItem != null)
			{
				_database.DBServerType = (clsDatabase.ServerType)cboServerType.SelectedItem;
				// A new server type resets the other settings.
				ShowDatabase();
				return;
			}
			if (sender == cboConnectionType && cboConnectionType.SelectedItem != null)
				_database.OracleConnectionType = (clsDatabase.enOracleConnectionType)cboConnectionType.SelectedItem;
			else if (sender == cboServer)
				_database.Server = cboServer.Text;
			else if (sender == txtPort)
				_database.Port = txtPort.Text;
			else if (sender == chkWindowsAuthentication)
				_database.WindowsAuthentication = chkWindowsAuthentication.Checked;
			else if (sender == txtUser)
				_database.UserName = txtUser.Text;
			else if (sender == txtPassword)
				_database.Password = txtPassword.Text;
			else if (sender == cboDatabase)
				_database.DatabaseName = cboDatabase.Text;
			else if (sender == txtTargetSchema)
				_database.TargetShema = txtTargetSchema.Text;
			EnableFields();
		}
	}
}
