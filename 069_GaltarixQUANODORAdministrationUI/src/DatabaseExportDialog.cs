/*
 * Builds a dialog that lets a user pick databases on a connected server and hand them, with a zip
 * path and a password, to an export worker, choosing either full export or settings only. The
 * constructor opens a streaming proxy and a config proxy from the given credentials. It then lists
 * the databases whose status is Ready or ReviewSettings and pre-checks those named in the
 * selection. Check events keep m_ExportSettings in step with the checked items, and the radio
 * buttons push the chosen mode into each entry. The export runs on a worker thread while the UI
 * thread polls it and pumps messages, and closing the form closes both proxies.
 */
using System;
using System.Collections.Generic;
using System.Net.Sockets;
using System.ServiceModel;
using System.Windows.Forms;
using System.Threading;

using Galtarix.QUANODOR.ConfigInterface;
using Galtarix.QUANODOR.Global;
using Galtarix.Version.QUANODOR;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.AdministrationUI
{
	public partial class DatabaseExportDialog : Form
	{
		private QUANODORConfigProxy m_ConfigProxy;
		/// <summary>
		/// Holds one entry per checked database, with its name and its FullExport flag;
		/// chLibo_ItemCheck adds and removes entries, and mode changes rewrite the flag on all of
		/// them.
		/// </summary>
		private List<ExportDatabaseOptions> m_ExportSettings;
		private QUANODORStreamingProxy m_StreamingClient;

		private LoginCredentials m_LoginCredentials;

		/// <summary>
		/// Properties of each listed database, added in the same loop as chLibo.Items;
		/// GetDatabaseProperties searches it by name.
		/// </summary>
		private List<DatabaseProperties> m_ListAvailableDatabases;
		/// <summary>
		/// Mirrors rb_FullExport.Checked, so rb_CheckedChanged acts only when the mode really
		/// changes, even though both radio buttons raise CheckedChanged for one switch.
		/// </summary>
		private bool m_ActualExportSettingsOptionIsFullExport;
		/// <summary>
		/// Set once the worker thread has started; btn_Cancel_Click reads it to decide whether
		/// there is anything to abort.
		/// </summary>
		private bool m_ExportIsRunning;

		private Components.ExportThread m_exportThread;
		private Thread m_tExportDatabases;

		public bool ExitBecauseOfBadLoginCredential { get; private set; }
		public bool LoginCredentialsChanged { get; private set; }

		/// <summary>
		/// Connection and listing errors are caught here, so the dialog is still built: a timeout
		/// shows nothing, other errors show a message, and the database list may stay empty.
		/// </summary>
		public DatabaseExportDialog(LoginCredentials credentials, List<string> databasesSelection)
		{
			InitializeComponent();

			m_ExportSettings = new List<ExportDatabaseOptions>();
			m_ListAvailableDatabases = new List<DatabaseProperties>();

			// Read after InitializeComponent, which checks rb_FullExport, so the starting mode is
			// full export.
			m_ActualExportSettingsOptionIsFullExport = rb_FullExport.Checked;

			m_ExportIsRunning = false;
			m_exportThread = null;
			m_tExportDatabases = null;

			try
			{
				m_LoginCredentials = credentials;

				m_StreamingClient = ConnectionHelper.ConnectToStream(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn, credentials.Domain, credentials.Username, credentials.GetPassword());
				m_ConfigProxy = ConnectionHelper.Connect(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn, credentials.Domain, credentials.Username, credentials.GetPassword(), true);

				// Must run after both credentials and m_ConfigProxy are set, since it uses both;
				// pre-checking items raises ItemCheck, which fills m_ExportSettings for the
				// preselected databases.
				FillAvailableDatabaseList(databasesSelection);
			}
			catch (ExceptionTimeOut) { }
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		/// <summary>
		/// The null checks cover a constructor that failed before one or both proxies were created.
		/// </summary>
		private void CloseQuanodorConnection()
		{
			if (m_ConfigProxy != null)
				m_ConfigProxy.CloseProxy();

			if (m_StreamingClient != null)
				m_StreamingClient.CloseProxy();
		}

		private void ShowErrorMessage(string message)
		{
			// Resets the cursor because an error can surface while btn_Export_Click has set the
			// wait cursor.
			Cursor = Cursors.Default;
			MessageBox.Show(message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
		}

		private void btn_SaveFileDialog_Click(object sender, EventArgs e)
		{
			DialogResult dr = saveZipFileDialog.ShowDialog();
			if (dr == DialogResult.OK)
				txt_SaveFileName.Text = saveZipFileDialog.FileName;
		}

		private void btn_Cancel_Click(object sender, EventArgs e)
		{
			// This click can arrive while ExportDatabases is still polling, because that loop
			// pumps messages with DoEvents; the streaming proxy and then the worker thread are
			// aborted.
			if (m_ExportIsRunning)
				if (m_tExportDatabases != null)
				{
					m_StreamingClient.Abort();
					m_tExportDatabases.Abort();
				}

			DialogResult = DialogResult.Cancel;
			Close();
		}

		private void btn_Help_Click(object sender, EventArgs e)
		{
			try {
				ShowHelp();
			}
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		private void btn_Export_Click(object sender, EventArgs e)
		{
			try {
				// The password dialog receives the chosen target path; nothing is exported unless
				// it returns OK.
				ZipPasswordDialog dialog = new ZipPasswordDialog(true, txt_SaveFileName.Text);
				if (dialog.ShowDialog() == DialogResult.OK)
				{
					string password = dialog.Password;

					Cursor = Cursors.WaitCursor;
					// Does not return until the worker ends, yet the window stays responsive
					// through the polling loop.
					bool exportSuccess = ExportDatabases(password);
					Cursor = Cursors.Default;

					if (exportSuccess)
						MessageBox.Show(MainAdministrationDialog_lng.ExportSuccess, Text, MessageBoxButtons.OK, MessageBoxIcon.Information);

					// The dialog closes with OK whether or not the export succeeded; only the
					// information box depends on the result.
					DialogResult = DialogResult.OK;
					Close();
				}
			}
			catch (ExceptionTimeOut) { }
			catch (SocketException) { }
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		private bool ExportDatabases(string password)
		{
			// With nothing selected, this returns failure without starting a thread, so the caller
			// shows no success message.
			bool exportDatabasesSuccess = true;
			// With nothing selected, this returns failure without starting a thread, so the caller
			// shows no success message.
			if (m_ExportSettings.Count == 0)
				return false;

			// The worker gets the zip path, the streaming proxy, the credentials, the per-database
			// options and the password.
			m_exportThread = new Components.ExportThread(txt_SaveFileName.Text, m_StreamingClient, m_LoginCredentials, m_ExportSettings, password);
			m_tExportDatabases = new Thread(m_exportThread.ExportFunction);
			m_tExportDatabases.Name = "ExportThread Databases";
			m_tExportDatabases.Start();

			m_ExportIsRunning = true;
			// Locks every input except Cancel, so the selection and mode cannot change while the
			// worker runs.
			ManageGUIDuringExport();

			bool Terminated = false;
			while (!Terminated)
			{
				// Join(100) waits at most 100 ms, so a 2-second export loops about 20 times, each
				// time letting DoEvents repaint the form and handle a Cancel click.
				Terminated = m_tExportDatabases.Join(100);
				System.Windows.Forms.Application.DoEvents();
			}

			// An empty ErrorMessage means success; the manual-cancel marker still counts as
			// failure but shows no message box.
			if (!string.IsNullOrEmpty(m_exportThread.ErrorMessage))
			{
				if (m_exportThread.ErrorMessage != Components.ExportThread.m_ManuallyCancelled)
					MessageBox.Show(m_exportThread.ErrorMessage, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);

				exportDatabasesSuccess = false;
			}

			return exportDatabasesSuccess;
		}

		/// <summary>
		/// Export is rechecked here because CheckedItems already shows the new state at this
		/// point. ItemCheck also updates it, since toggling a check need not change the selection.
		/// </summary>
		private void chLibo_SelectedIndexChanged(object sender, EventArgs e)
		{
			try {
				CheckIfExportIsPossible();
			}
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		private void rb_CheckedChanged(object sender, EventArgs e)
		{
			try {
				if  (chLibo == null)
				{
					m_ActualExportSettingsOptionIsFullExport = rb_FullExport.Checked;
				}
				else
				{
					// Only a real change of mode is applied, so each switch updates the shared
					// flag and rewrites the entries once.
					if (m_ActualExportSettingsOptionIsFullExport != rb_FullExport.Checked)
					{
						m_ActualExportSettingsOptionIsFullExport = rb_FullExport.Checked;
						ChangeImportSettingsOptionsForAllDatabases(m_ActualExportSettingsOptionIsFullExport);
					}
				}
			}
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		/// <summary>
		/// ItemCheck fires before the item's state changes, so e.NewValue gives the coming state
		/// while CheckedItems still shows the old one.
		/// </summary>
		private void chLibo_ItemCheck(object sender, ItemCheckEventArgs e)
		{
			ExportDatabaseOptions exportOptions = null;
			DatabaseProperties currentDbProperties;

			try {
				exportOptions = null;

				string currentDbName = chLibo.Items[e.Index].ToString();
				// Null when the database has no entry yet.
				exportOptions = m_ExportSettings.Find(o => o.DatabaseName == currentDbName);
				currentDbProperties = GetDatabaseProperties(currentDbName);

				if (e.NewValue == CheckState.Checked)
				{
					//if this database is XML DB with uploaded data files than export only possible with all DB content
					if (currentDbProperties != null && currentDbProperties.DatabaseType == eDatabaseType.TextFile && currentDbProperties.UseUploadedFile)
					{
						label_icon.Visible = true;
						label_WarningImportRestricption.Visible = true;
						// Setting rb_FullExport here raises rb_CheckedChanged, which may already
						// switch the mode and rewrite the entries.
						rb_FullExport.Checked = true;
						rb_OnlySettings.Checked = false;
						rb_OnlySettings.Enabled = false;
						// Repeats that switch only if it has not happened, so the entries end up
						// as full export either way.
						if (!m_ActualExportSettingsOptionIsFullExport)
						{
							m_ActualExportSettingsOptionIsFullExport = true;
							ChangeImportSettingsOptionsForAllDatabases(m_ActualExportSettingsOptionIsFullExport);
						}
					}

					// An existing entry is reused, so one database never gets two entries.
					if (exportOptions == null)
					{
						exportOptions = new ExportDatabaseOptions();
						m_ExportSettings.Add(exportOptions);
					}

					exportOptions.DatabaseName = currentDbName;
					// A new or reused entry takes the current shared mode.
					exportOptions.FullExport = m_ActualExportSettingsOptionIsFullExport;
				}
				else
				{
					if (exportOptions != null)
					{
						m_ExportSettings.Remove(exportOptions);
					}

					//if this database is XML DB with uploaded data files and there are not other checked databases with this properties than re-enables the OnlySettings mode 
					if (currentDbProperties != null && currentDbProperties.DatabaseType == eDatabaseType.TextFile && currentDbProperties.UseUploadedFile && !CheckIfCheckedItemsContainsUploadedDB(currentDbName))
					{
						// The database being unchecked is passed as the name to ignore because
						// CheckedItems still contains it during ItemCheck; rb_FullExport stays
						// checked, and only the settings-only choice becomes available again.
						label_icon.Visible = false;
						label_WarningImportRestricption.Visible = false;
						rb_OnlySettings.Enabled = true;
					}
				}

				// CheckedItems still shows the old state here, so the pending change is applied to the count.
				CheckIfExportIsPossible((e.NewValue != CheckState.Unchecked ? 1 : 0) - (e.CurrentValue != CheckState.Unchecked ? 1 : 0));
			}
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		private void txt_SaveFileName_TextChanged(object sender, EventArgs e)
		{
			try {
				CheckIfExportIsPossible();
			}
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		/// <summary>
		/// Export needs at least one checked database and a non-empty path; for example, one
		/// checked item that is being unchecked gives 1 + (0 - 1) = 0 and disables the button.
		/// </summary>
		private void CheckIfExportIsPossible(int pendingCheckChange = 0)
		{
			if (chLibo.CheckedItems.Count + pendingCheckChange == 0 || string.IsNullOrEmpty(txt_SaveFileName.Text))
			{
				btn_Export.Enabled = false;
			}
			else
			{
				btn_Export.Enabled = true;
			}
		}

		private void FillAvailableDatabaseList(List<string> databasesSelection)
		{
			List<string> databases = m_ConfigProxy.GetAvailableDatabases();

			// A null list is reported as a timeout; server "srv" on port 8080 with no instance
			// gives "srv:8080", and with instance "a" it gives "srv:8080/a".
			if (databases == null)
			{
				string serverUri = m_LoginCredentials.ServerName + ":" + m_LoginCredentials.ServerPort + (string.IsNullOrEmpty(m_LoginCredentials.InstanceName) ? string.Empty : "/" + m_LoginCredentials.InstanceName);
				string error = String.Format(MainAdministrationDialog_lng.FailGetAvailableDBsBecauseTimeout, serverUri);
				throw new Exception(error);
			}

			eDatabaseConfigurationStatus status = eDatabaseConfigurationStatus.Created;
			DatabaseProperties prop = null;

			// Adds existing databases to list
			foreach (string database in databases)
			{
				status = m_ConfigProxy.GetDatabaseStatus(database);
				// Databases in any other status are left out of the list.
				if (status == eDatabaseConfigurationStatus.Ready || status == eDatabaseConfigurationStatus.ReviewSettings)
				{
					prop = m_ConfigProxy.GetDatabaseProperties(database);
					chLibo.Items.Add(database);
					// Properties are stored before the item is checked, because the ItemCheck that
					// SetItemChecked raises looks them up by name.
					m_ListAvailableDatabases.Add(prop);
					if (databasesSelection != null && databasesSelection.Contains(database))
						chLibo.SetItemChecked(chLibo.Items.Count - 1, true);
				}
			}
		}

		private void ManageGUIDuringExport()
		{
			gb_AvailableDatabases.Enabled = false;
			gb_ExportSettings.Enabled = false;
			btn_Export.Enabled = false;
			btn_SaveFileDialog.Enabled = false;
			btn_Help.Enabled = false;
			label_icon.Enabled = false;
			label_WarningImportRestricption.Enabled = false;
			lbl_ExportPath.Enabled = false;
		}

		private void ShowHelp()
		{
			try
			{
				HelpAccessor.ShowWebHelp(7040, this.Text);
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}

		/// <summary>
		/// Returns true at the first checked item, other than the ignored name, whose database is a
		/// TextFile type using an uploaded file; an empty name ignores nothing.
		/// </summary>
		private bool CheckIfCheckedItemsContainsUploadedDB(string IgnoreThisDBName)
		{
			bool isUploadedDBFound = false;

			for (int index = 0; index < chLibo.CheckedItems.Count; index++)
			{
				string currentDBName = (string)chLibo.CheckedItems[index];
				if(string.IsNullOrEmpty(IgnoreThisDBName) || currentDBName != IgnoreThisDBName)
				{
					DatabaseProperties dbProperties = GetDatabaseProperties(currentDBName);
					if (dbProperties != null && dbProperties.DatabaseType == eDatabaseType.TextFile && dbProperties.UseUploadedFile)
					{
						isUploadedDBFound = true;
						break;
					}
				}
			}

			return isUploadedDBFound;
		}

		/// <summary>
		/// Returns null when no listed database has that name or the list is null.
		/// </summary>
		private DatabaseProperties GetDatabaseProperties(string DatabaseName)
		{
			DatabaseProperties foundDatabaseProperties = null;
			if (m_ListAvailableDatabases != null)
				foundDatabaseProperties = m_ListAvailableDatabases.Find(o => o.DatabaseName == DatabaseName);

			return foundDatabaseProperties;
		}

		/// <summary>
		/// Gives every export entry the same FullExport value.
		/// </summary>
		private void ChangeImportSettingsOptionsForAllDatabases(bool UseFullexport)
		{
			for (int index = 0; index < m_ExportSettings.Count; index++)
			{
				m_ExportSettings[index].FullExport = UseFullexport;
			}
		}

		private void DatabaseExportDialog_KeyDown(object sender, KeyEventArgs e)
		{
			try {
				if (e.KeyCode == Keys.F1)
				{
					ShowHelp();
				}
			}
			catch (Exception ex) { ShowErrorMessage(ex.Message); }
		}

		private void DatabaseExportDialog_FormClosing(object sender, FormClosingEventArgs e)
		{
			// Runs on every close path, whether through Cancel, after an export or from the title
			// bar, so both proxies are closed once the form goes away.
			CloseQuanodorConnection();
		}
	}
}
