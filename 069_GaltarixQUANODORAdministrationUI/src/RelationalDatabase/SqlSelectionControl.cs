/*
 * Lets the user pick a relational server type, configure a connection through a dialog for that
 * type, and then choose a table, view or stored procedure whose preview is loaded from the server
 * configuration. Changing the radio button clears the connection. The configure button first
 * checks, through a short-lived config proxy, that the server has drivers for the type; it then
 * opens the matching dialog and stores the connection object it returns. The combo is filled from
 * that connection through _server. Selecting an entry writes ViewOrTable into the shared
 * connection object, fills Preview and raises OnViewOrTableSelected.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Odbc;
using System.Windows.Forms;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.ConfigInterface;

namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
	public partial class SqlSelectionControl : UserControl
	{
        #region Variables

        /// <summary>
        /// Credentials used both to open the config proxy for the driver check and to build each
        /// connection dialog.
        /// </summary>
        private LoginCredentials _loginCredentials;
        /// <summary>
        /// Server configuration that lists tables, views and stored procedures and returns preview
        /// rows for the current connection.
        /// </summary>
        private IKSMSConfiguration _server;
        /// <summary>
        /// Server list returned by the last MSSQL dialog; it is handed to the next MSSQL dialog
        /// together with the current connection.
        /// </summary>
        private List<string> _availableServersHistory;
        /// <summary>
        /// Type of the dialog that produced _availableServersHistory. Only PerformMsSqlConnection
        /// sets it, and Initialize resets it to the default value, which also lets the history
        /// through.
        /// </summary>
        private eRelationalServerType _historyType;
        /// <summary>
        /// Current connection shared by all handlers. Null disables table and view selection. Its
        /// ViewOrTable is set when an entry is selected and cleared when a new connection is
        /// configured.
        /// </summary>
        private RelationalConnectionObject _relationalConnectionObject;

        /// <summary>
        /// Only used in the caption of error message boxes.
        /// </summary>
        private string _databaseName;

        /// <summary>
        /// True only while FillViewsAndTablesComboBox rebinds the combo, so selection changes
        /// caused by the binding do not load a preview.
        /// </summary>
        private bool _ignoreTableAndViewsComboBoxSelectedIndexChangedEvent;
        #endregion

        #region Properties
        /// <summary>
        /// Raw rows from the last successful preview, including the first row, which ShowPreview
        /// treats as column names; null until a preview is loaded.
        /// </summary>
        public List<List<string>> Preview
        {
            get;
            private set;
        }
        #endregion

        #region Events
        /// <summary>
        /// Subscribers get true only after a preview has been loaded for a selected entry; every
        /// reset, cleared selection or failure reports false.
        /// </summary>
        public delegate void OnViewOrTableSelectionHandler(object sender, bool somethingSelected);

        public event OnViewOrTableSelectionHandler OnViewOrTableSelected;
        #endregion

        #region Ctor

        public SqlSelectionControl()
		{
			InitializeComponent();
            _loginCredentials = null;
            _server = null;
            _availableServersHistory = null;
            _historyType = default(eRelationalServerType);
            _relationalConnectionObject = null;
            _databaseName = String.Empty;
            Preview = null;
            _ignoreTableAndViewsComboBoxSelectedIndexChangedEvent = false;
        }

        #endregion

        #region Access Methods

        /// <summary>
        /// Returns the connection only once a table or view has been chosen, so a configured
        /// connection without a selection yields null.
        /// </summary>
        public RelationalConnectionObject GetConnectionObject()
        {
            if (_relationalConnectionObject != null && !String.IsNullOrEmpty(_relationalConnectionObject.ViewOrTable))
                return _relationalConnectionObject;
            return null;
        }

        /// <summary>
        /// Resets the connection and the history type, so the combo and the refresh button end up
        /// disabled, then sets the group label for the checked type. Combo items and the connection
        /// text box are left as they are.
        /// </summary>
        public void Initialize(LoginCredentials credentials, string databaseName, IKSMSConfiguration server)
        {
            _databaseName = databaseName;
            _loginCredentials= credentials;
            _relationalConnectionObject = null;
            _historyType = default(eRelationalServerType);
            _server = server;
            EnableTableOrViewSelection();
            AdaptTheGroupBoxLabelToDatabaseType();
        }

        /// <summary>
        /// Order matters here. The base overload clears the connection.
        /// InitUiWithExistingConnectionObject then checks the matching radio button, whose change
        /// handler may clear the connection again, before it stores the given object. The final
        /// EnableTableOrViewSelection enables the combo because the object is now set.
        /// </summary>
        public void Initialize(LoginCredentials credentials, string databaseName, IKSMSConfiguration server, RelationalConnectionObject connectionObject)
		{
			Initialize(credentials, databaseName, server);
			InitUiWithExistingConnectionObject(connectionObject);
			EnableTableOrViewSelection();
		}

		#endregion

		#region Events

		/// <summary>
		/// The finally block closes the proxy and resets the cursor even on the early returns. Any
		/// exception is shown and ends the click, including the NotSupportedException that
		/// CheckForDrivers throws for an unknown type. Only after the check passes does the dialog
		/// for the type open.
		/// </summary>
		private void btn_ConfigureConnectionString_Click(object sender, EventArgs e)
        {
            eRelationalServerType type = GetSelectedRelationalServerType();

            Cursor = Cursors.WaitCursor;
            QUANODORConfigProxy quanodorConfigProxy = null;
            try
            {
                quanodorConfigProxy = ConnectionHelper.Connect(_loginCredentials.ServerName, _loginCredentials.InstanceName, _loginCredentials.ServerPort, _loginCredentials.IsSingleSignOn, _loginCredentials.Domain, _loginCredentials.Username, _loginCredentials.GetPassword(), true);
                // A null proxy makes CheckForDrivers return false without a message, so the click
                // then ends silently.
                if (!CheckForDrivers(quanodorConfigProxy, type))
                {
                    // Just return if no Driver could be found.
                    return;
                }
            }
            catch (Exception ex)
            {
                ShowErrorMessage(ex.Message);
                return;
            }
            finally
            {
				if (quanodorConfigProxy != null)
				{
					quanodorConfigProxy.CloseProxy();
				}

                Cursor = Cursors.Default;
            }

            // Each Perform method returns true only when its dialog was confirmed with OK; a type
            // outside the three cases shows the NotSupportedException message and changes nothing.
            bool listChanged;
            // Initialize destination type
            switch (type)
            {
                case eRelationalServerType.MSSql:
                    listChanged = PerformMsSqlConnection();
                    break;
                case eRelationalServerType.ODBC:
                    listChanged = PerformOdbcConnection();
                    break;
                case eRelationalServerType.Oracle:
                    listChanged = PerformOracleConnection();
                    break;
                default:
                    NotSupportedException ex = new NotSupportedException();
                    ShowErrorMessage(ex.Message);
                    listChanged = false;
                    break;
            }

            // A confirmed dialog cleared ViewOrTable, so the combo is enabled and listeners are
            // told that nothing is selected yet.
            if (listChanged)
            {
                EnableTableOrViewSelection();
                RaiseOnViewOrTableSelectedEvent(false);
            }
        }

        /// <summary>
        /// Shows the MSSQL dialog. On OK it replaces the connection and empties the combo, so the
        /// list reloads for the new server on the next drop-down or refresh. It returns false when
        /// the dialog is cancelled, leaving the old connection in place.
        /// </summary>
        private bool PerformMsSqlConnection()
        {
            bool listChanged = false;

            MSSQLConnectionDialog connectionDialog;
            try
            {
                Cursor = Cursors.WaitCursor;

                connectionDialog = new MSSQLConnectionDialog(_loginCredentials);

                // The saved server list is passed on only when it came from an MSSQL dialog or
                // when no dialog has run since Initialize.
                if (_historyType == eRelationalServerType.MSSql || _historyType == default(eRelationalServerType))
                {
                    connectionDialog.SetAvailableServerHistory(_availableServersHistory, _relationalConnectionObject);
                }

            }
            finally
            {
                Cursor = Cursors.Default;
            }

            connectionDialog.ShowDialog();
            // The history is taken whether or not the dialog was confirmed.
            _availableServersHistory = connectionDialog.AvailableSqlServers;
            _historyType = eRelationalServerType.MSSql;

            if (connectionDialog.DialogResult == DialogResult.OK)
            {
                // Old connection might be set, but the selectable list must be reloaded.
                connectionDialog.ConnectionObject.ViewOrTable = null;
                // Items cannot be modified while a DataSource is bound, so a bound list is cleared
                // by unbinding it instead.
                if (null == cmb_TableOrView.DataSource)
                {
                    cmb_TableOrView.Items.Clear();
                }
                else
                {
                    cmb_TableOrView.DataSource = null;
                }

                _relationalConnectionObject = connectionDialog.ConnectionObject;
                if (_relationalConnectionObject != null)
                {
                    txt_ConnectionString.Text = _relationalConnectionObject.ToString();
                }

                listChanged = true;
            }

            return listChanged;
        }

        /// <summary>
        /// Same flow as PerformMsSqlConnection but without server history; only the database name
        /// of an earlier connection is handed to the dialog.
        /// </summary>
        private bool PerformOdbcConnection()
        {
            bool listChanged = false;

            OdbcConnectionDialog connectionDialog;
            try
            {
                Cursor = Cursors.WaitCursor;

                connectionDialog = new OdbcConnectionDialog(_loginCredentials);

                if (_relationalConnectionObject != null && !String.IsNullOrEmpty(_relationalConnectionObject.Database))
					{
                    // When there was an connection before, set the values in dialog accordingly.
                    connectionDialog.SetSelectedDatabase(_relationalConnectionObject.Database);
                }
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            connectionDialog.ShowDialog();

            if (connectionDialog.DialogResult == DialogResult.OK)
            {
                // Old connection might be set, but the selectable list must be reloaded.
                connectionDialog.ConnectionObject.ViewOrTable = null;
                if (null == cmb_TableOrView.DataSource)
                {
                    cmb_TableOrView.Items.Clear();
                }
                else
                {
                    cmb_TableOrView.DataSource = null;
                }

                _relationalConnectionObject = connectionDialog.ConnectionObject;
                if (_relationalConnectionObject != null)
                {
                    txt_ConnectionString.Text = _relationalConnectionObject.ToString();
                }

                listChanged = true;
            }

            return listChanged;
        }

        /// <summary>
        /// Same flow again, but the whole earlier connection object is handed to the dialog.
        /// </summary>
        private bool PerformOracleConnection()
        {
            bool listChanged = false;

            OracleConnectionDialog connectionDialog;
            try
            {
                Cursor = Cursors.WaitCursor;

                connectionDialog = new OracleConnectionDialog(_loginCredentials);

                if (_relationalConnectionObject != null)
				{
                    // When there was an connection before, set the values in dialog accordingly.
                    connectionDialog.SetSelectedDatabase(_relationalConnectionObject, true);
                }
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            connectionDialog.ShowDialog();

            if (connectionDialog.DialogResult == DialogResult.OK)
            {
                // Old connection might be set, but the selectable list must be reloaded.
                connectionDialog.ConnectionObject.ViewOrTable = null;
                if (null == cmb_TableOrView.DataSource)
                {
                    cmb_TableOrView.Items.Clear();
                }
                else
                {
                    cmb_TableOrView.DataSource = null;
                }
                
                _relationalConnectionObject = connectionDialog.ConnectionObject;
                if (_relationalConnectionObject != null)
                {
                    txt_ConnectionString.Text = _relationalConnectionObject.ToString();
                }

                listChanged = true;
            }

            return listChanged;
        }

        /// <summary>
        /// Probes the server through the proxy with a connection object that carries only the type.
        /// When drivers are missing it shows the message for that type and returns false. An
        /// unknown type throws, which the configure handler catches and shows.
        /// </summary>
        private bool CheckForDrivers(QUANODORConfigProxy quanodorConfigProxy, eRelationalServerType type)
        {
            if (quanodorConfigProxy == null)
            {
                // early exit, due to failed connection.
                return false;
            }

            RelationalConnectionObject connObj;
            connObj = new RelationalConnectionObject();
            connObj.Type = type;

            if (!quanodorConfigProxy.AreDriversInstalled(connObj))
            {
                switch (type)
                {
                    case eRelationalServerType.MSSql:
                        ShowErrorMessage(MainAdministrationDialog_lng.FailedFoundMsSqlDrivers);
                        break;
                    case eRelationalServerType.ODBC:
                        ShowErrorMessage(MainAdministrationDialog_lng.FailedFoundOdbcDrivers);
                        break;
                    case eRelationalServerType.Oracle:
                        ShowErrorMessage(MainAdministrationDialog_lng.FailedFoundOracleDrivers);
                        break;
                    default:
                        throw new NotSupportedException("Relational database type");
                }
                return false;
            }
            return true;
        }

        /// <summary>
        /// The combo and the refresh button are usable exactly when a connection object exists.
        /// </summary>
        private void EnableTableOrViewSelection()
        {
            if (_relationalConnectionObject != null)
            {
                cmb_TableOrView.Enabled = true;
                btn_RefreshViewOrTable.Enabled = true;
            }
            else
            {
                cmb_TableOrView.Enabled = false;
                btn_RefreshViewOrTable.Enabled = false;
            }
        }

        /// <summary>
        /// Reloads the list on demand. This is the only way to load the full list after
        /// InitUiWithExistingConnectionObject has put a single entry into the combo, because a
        /// non-empty combo is not filled on drop-down.
        /// </summary>
        private void btn_RefreshViewOrTable_Click(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                FillViewsAndTablesComboBox();
            }
            catch (Exception ex)
            {
                ShowErrorMessage(ex.Message);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Loads a preview for the new selection unless the change came from rebinding. Errors
        /// rethrown by ShowPreview are shown here, after listeners have already been told that
        /// nothing is selected.
        /// </summary>
        private void cmb_TableOrView_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (_ignoreTableAndViewsComboBoxSelectedIndexChangedEvent)
			{
                return;
            }

            Cursor = Cursors.WaitCursor;
            try
            {
                ShowPreview();
            }
            catch (Exception ex)
            {
                ShowErrorMessage(ex.Message);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void cmb_TableOrView_DropDown(object sender, EventArgs e)
        {
            // Automatically fill the combo on first drop down with the list of views and tables
            if (cmb_TableOrView.Items.Count == 0)
            {
                // An empty combo is loaded again on each drop-down, so a failed or empty load is
                // retried; a filled list is kept until a refresh or a new connection.
                try
                {
                    Cursor = Cursors.WaitCursor;
                    FillViewsAndTablesComboBox();
                }
                catch (Exception ex)
                {
                    ShowErrorMessage(ex.Message);
                }
                finally
                {
                    Cursor = Cursors.Default;
                }
            }
        }

        /// <summary>
        /// Switching type fires this for both the unchecked and the newly checked button, so the
        /// reset runs twice. The connection is dropped either way, because it was configured for
        /// the previous type.
        /// </summary>
        private void rb_databaseType_CheckedChanged(object sender, EventArgs e)
        {
            AdaptTheGroupBoxLabelToDatabaseType();
            ClearUiAndResetConnectionObject();
            EnableTableOrViewSelection();
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// MSSQL and Oracle share one group label; ODBC, or no checked button, gets the other.
        /// </summary>
        private void AdaptTheGroupBoxLabelToDatabaseType()
        {
            if(rb_MSSQL.Checked || rb_Oracle.Checked)
            { 
                grp_ViewOrTableName.Text = String.Format(MainAdministrationDialog_lng.SQL_DataTableSelectionLabel_MSSQL_ORACLE);
            }
            else
			{
                grp_ViewOrTableName.Text = String.Format(MainAdministrationDialog_lng.SQL_DataTableSelectionLabel_ODBC);
            }
        }

        /// <summary>
        /// Reloads the entries from the server and keeps the user's choice if it still exists. For
        /// example, with the text Orders and a new list of Customers and Orders, index 1 is
        /// selected again, and that loads its preview because the ignore flag has already been
        /// reset. If the text is gone, the index is set to -1 so no entry is preselected. Does
        /// nothing without a connection.
        /// </summary>
        private void FillViewsAndTablesComboBox()
        {
			string userComboSelectText = String.Empty;
			bool userSelectedValueAvailableAfterUpdate = false;

            if (_relationalConnectionObject != null)
			{
                List<string> tablesAndViews;
                tablesAndViews = _server.GetTablesAndViewsAndStoredProcedureFromRelationalDatabase(_relationalConnectionObject);

                if (tablesAndViews != null && tablesAndViews.Count > 0)
				{
					if(!String.IsNullOrEmpty(cmb_TableOrView.Text) && tablesAndViews.Contains(cmb_TableOrView.Text))
				   {
					   userComboSelectText = cmb_TableOrView.Text;
					   userSelectedValueAvailableAfterUpdate = true;
				   }

                   // Binding can change the selection; the flag stops that from loading a preview
                   // for an entry the user did not pick.
                   _ignoreTableAndViewsComboBoxSelectedIndexChangedEvent = true;
                   cmb_TableOrView.DataSource = tablesAndViews;
                   _ignoreTableAndViewsComboBoxSelectedIndexChangedEvent = false;

					if (userSelectedValueAvailableAfterUpdate)
					{
						int index = cmb_TableOrView.Items.IndexOf(userComboSelectText);
						cmb_TableOrView.SelectedIndex = index;
					}
					else
					{
						cmb_TableOrView.SelectedIndex = -1;
					}
				}
                else
				{
                    // A null or empty result unbinds and empties the combo, so the next drop-down
                    // tries again.
                    if (null != cmb_TableOrView.DataSource)
					{
                        cmb_TableOrView.DataSource = null;
                    }
                    cmb_TableOrView.Items.Clear();
                }
            }
        }

        /// <summary>
        /// Writes the chosen name into the shared connection, so GetConnectionObject returns it,
        /// then fetches rows and copies them into a DataTable with the first row as columns. For
        /// example, the rows Id,Name and 1,A give the columns Id and Name and one data row. A data
        /// row longer than the header row makes Rows.Add throw before Preview is set. A null or
        /// empty result still sets Preview and reports a selection.
        /// </summary>
        private void ShowPreview()
        {
            try
            {
                if (cmb_TableOrView.SelectedItem != null)
                {
                    string seletectedValue = cmb_TableOrView.SelectedItem.ToString();
                    if (!String.IsNullOrEmpty(seletectedValue))
                    {
                        _relationalConnectionObject.ViewOrTable = seletectedValue;
                        List<List<string>> listOfValues;
                        listOfValues = _server.GetPreviewFromRelationalDatabase(_relationalConnectionObject);

                        DataTable preview = new DataTable();
                        bool firstRow = true;
                        if (listOfValues != null && listOfValues.Count > 0)
                        {
                            foreach (List<string> list in listOfValues)
                            {
                                if (firstRow == false)
                                {
                                    preview.Rows.Add(list.ToArray());
                                }
                                else
                                {
                                    foreach (string item in list)
                                    {
                                        preview.Columns.Add(item);
                                    }
                                    firstRow = false;
                                }
                            }
                        }

                        Preview = listOfValues;
                        RaiseOnViewOrTableSelectedEvent(true);
                    }
                    else
					{
                        RaiseOnViewOrTableSelectedEvent(false);
                    }
                }
                else
				{
                    // With nothing selected, ViewOrTable is cleared, so GetConnectionObject
                    // returns null.
                    if (_relationalConnectionObject != null)
                    {
                        _relationalConnectionObject.ViewOrTable = null;
                    }
                    RaiseOnViewOrTableSelectedEvent(false);
                }
            }
            catch (Exception)
            {
                // Listeners learn of the failure before the exception reaches the calling handler,
                // which shows it.
                RaiseOnViewOrTableSelectedEvent(false);
                throw;
            }
        }

        /// <summary>
        /// The cursor is reset first because the message can be raised while a wait cursor is set.
        /// </summary>
        private void ShowErrorMessage(string message)
        {
            Cursor = Cursors.Default;

            MessageBox.Show(message, String.Format(MainAdministrationDialog_lng.ImportSettingsDialogHeadlineForRelational, _databaseName), MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        /// <summary>
        /// Unbinding first lets Items.Clear run, since a bound list cannot be cleared directly.
        /// </summary>
        private void ClearUiAndResetConnectionObject()
        {
            txt_ConnectionString.Text = string.Empty;
            cmb_TableOrView.DataSource = null;
            _relationalConnectionObject = null;

            if (cmb_TableOrView.Items.Count > 0)
            {
                cmb_TableOrView.Items.Clear();
            }
            RaiseOnViewOrTableSelectedEvent(false);
        }

        #endregion migration UI list init

        #region Variables migration pattern UI List
        /// <summary>
        /// Null leaves the UI untouched, and a type outside the three cases leaves the radio
        /// buttons as they are. Checking a radio button runs the type change handler, which clears
        /// the connection, so the object has to be stored only after the switch.
        /// </summary>
        private void InitUiWithExistingConnectionObject(RelationalConnectionObject connectionObject)
        {
            if (connectionObject != null)
            {
                switch (connectionObject.Type)
                {
                    case eRelationalServerType.MSSql:
                        rb_MSSQL.Checked = true;
                        break;
                    case eRelationalServerType.ODBC:
                        rb_ODBC.Checked = true;
                        break;
                    case eRelationalServerType.Oracle:
                        rb_Oracle.Checked = true;
                        break;
                }

                // Store the connection object. This might be used for later refreshes of the combo list.
                _relationalConnectionObject = connectionObject;

                // Display the connection string in a read only text box.
                txt_ConnectionString.Text = connectionObject.ToString();

                // Init comboBox view selection
                if (cmb_TableOrView.DataSource == null)
                {
                    // The combo now holds only the saved entry. Selecting it runs the
                    // SelectedIndexChanged handler, which loads its preview.
                    cmb_TableOrView.Items.Add(connectionObject.ViewOrTable);
                    cmb_TableOrView.SelectedIndex = 0;
                }
            }
        }

        #endregion

        #region RaiseEvents

        /// <summary>
        /// Skips the call when nobody has subscribed.
        /// </summary>
        private void RaiseOnViewOrTableSelectedEvent(bool somethingSelected)
        {
            if(OnViewOrTableSelected != null)
            {
                OnViewOrTableSelected(this, somethingSelected);
            }
        }

        #endregion

        #region Get RelationalServerType

        /// <summary>
        /// The buttons are checked in the order MSSQL, ODBC, Oracle; with none checked, an error is
        /// shown and the enum's default value is returned.
        /// </summary>
        private eRelationalServerType GetSelectedRelationalServerType()
        {
            eRelationalServerType type = default(eRelationalServerType);

            if (rb_MSSQL.Checked)
            {
                type = eRelationalServerType.MSSql;
            }
            else if (rb_ODBC.Checked)
            {
                type = eRelationalServerType.ODBC;
            }
            else if (rb_Oracle.Checked)
            {
                type = eRelationalServerType.Oracle;
            }
            else
            {
                NotSupportedException ex = new NotSupportedException("Relational database type");
                ShowErrorMessage(ex.Message);
            }

            return type;
        }
        #endregion
    }
}
