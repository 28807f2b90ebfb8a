/*
 * Combines a source control and a general settings control into one DatabaseProperties and sends
 * it to the server's import call. The constructor opens one config connection, passes it to both
 * controls, and loads any relational settings the database already has. Each selection in the
 * source control rebuilds the combined properties for the general settings. Import rebuilds them
 * once more before sending. OnFormClosing closes the connection, whatever ends the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Galtarix.QUANODOR.ConfigInterface;

namespace Galtarix.QUANODOR.AdministrationUI.RelationalDatabase
{
    /// <summary>
    /// The import settings of a relational database: its source (server, database and table, view
    /// or stored procedure) above the general import settings. Import sends them to the server,
    /// which imports the database.
    /// </summary>
    public class SqlSelectionForm : Form
    {
        private readonly string _databaseName;
        private readonly QUANODORConfigProxy _configProxy;
        private SqlSelectionControl sqlSelectionControl;
        private Button button_Import;
        internal ImportSettingsGeneralControl importSettingsControl;

        public bool LoginCredentialsChanged { get; private set; }
        public bool ExitBecauseOfBadLoginCredential { get; private set; }

        /// <summary>
        /// The source as the database list shows it, after the import was sent.
        /// </summary>
        public string ConnectionInformation { get; private set; }

        public SqlSelectionForm(LoginCredentials credentials, string databaseName)
        {
            _databaseName = databaseName;
            InitializeComponent();
            Text = string.Format(MainAdministrationDialog_lng.ImportSettingsDialogHeadlineForRelational, databaseName);
            // The controls get this copy, so credential changes they make do not reach the
            // caller's object; the connection below still uses the caller's values.
            var ownCredentials = new LoginCredentials(credentials);
            try
            {
                _configProxy = ConnectionHelper.Connect(credentials.ServerName, credentials.InstanceName, credentials.ServerPort, credentials.IsSingleSignOn,
                    credentials.Domain, credentials.Username, credentials.GetPassword(), true);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                // Returns before any control is initialized, leaving _configProxy null, which
                // OnFormClosing checks.
                DialogResult = DialogResult.Abort;
                return;
            }
            // Handlers are attached before InitializeMembers and the settings load below, so
            // events raised by those calls already reach the form.
            importSettingsControl.LoginCredentialsChanged += sender => LoginCredentialsChanged = true;
            // A login that fails after a time-out ends the whole form with Abort and sets the flag
            // for the caller.
            importSettingsControl.BadLoginCredentialsAfterTimeOutOccurs += sender =>
            {
                ExitBecauseOfBadLoginCredential = true;
                DialogResult = DialogResult.Abort;
                Close();
            };
            sqlSelectionControl.OnViewOrTableSelected += sqlSelectionControl_OnViewOrTableSelected;
            importSettingsControl.InitializeMembers(ownCredentials, databaseName, _configProxy, eDatabaseType.RelationalDBServer);

            // settings that the database already has
            DatabaseProperties properties = _configProxy.GetDatabaseProperties(databaseName);
            // A database without relational settings gets an empty source control and keeps the
            // general control's initial values.
            if (properties.RelationalDatabaseSettings != null)
            {
                sqlSelectionControl.Initialize(ownCredentials, databaseName, _configProxy, properties.RelationalDatabaseSettings);
                importSettingsControl.ReloadDatabaseSettingsAtStart(properties, null);
            }
            else
            {
                sqlSelectionControl.Initialize(ownCredentials, databaseName, _configProxy);
            }
            // Import is usable at once only if the loaded settings already name a source.
            button_Import.Enabled = sqlSelectionControl.GetConnectionObject() != null;
        }

        /// <summary>
        /// General settings come first and the relational parts overwrite them, so the type is
        /// always RelationalDBServer and DatabaseSource is the source's text, or empty without a
        /// source.
        /// </summary>
        private DatabaseProperties GeneratePropertiesFromGUI()
        {
            DatabaseProperties properties = importSettingsControl.GeneratePropertiesFromGUI();
            properties.DatabaseType = eDatabaseType.RelationalDBServer;
            properties.RelationalDatabaseSettings = sqlSelectionControl.GetConnectionObject();
            properties.DatabaseSource = properties.RelationalDatabaseSettings != null ? properties.RelationalDatabaseSettings.ToString() : string.Empty;
            return properties;
        }

        private void sqlSelectionControl_OnViewOrTableSelected(object sender, bool somethingSelected)
        {
            button_Import.Enabled = somethingSelected;
            if (somethingSelected)
            {
                // Only a real selection pushes the rebuilt properties and the preview to the
                // general settings; clearing the selection just disables Import.
                importSettingsControl.SqlSourceChanged(GeneratePropertiesFromGUI(), sqlSelectionControl.Preview);
            }
        }

        private void button_Import_Click(object sender, EventArgs e)
        {
            DatabaseProperties properties = GeneratePropertiesFromGUI();
            if (properties.RelationalDatabaseSettings == null)
            {
                MessageBox.Show(MainAdministrationDialog_lng.ErrorNoDBSource, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            Cursor = Cursors.WaitCursor;
            try
            {
                _configProxy.ImportDatabase(properties);
                ConnectionInformation = properties.DatabaseSource;
                DialogResult = DialogResult.OK;
                Close();
            }
            catch (Exception ex)
            {
                // Only the failure path resets the cursor, since success closes the form.
                Cursor = Cursors.Default;
                MessageBox.Show(ex.Message, MainAdministrationDialog_lng.QUANODOR_Administration, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            if (_configProxy != null)
            {
                _configProxy.CloseProxy();
            }
            base.OnFormClosing(e);
        }

        /// <summary>
        /// The Fill control is added first because WinForms docks in reverse z-order, so it gets
        /// only the space left by the Top source and the Bottom button row; in the right-to-left
        /// row Cancel, added first, sits rightmost.
        /// </summary>
        private void InitializeComponent()
        {
            sqlSelectionControl = new SqlSelectionControl { Dock = DockStyle.Top };
            importSettingsControl = new ImportSettingsGeneralControl { Dock = DockStyle.Fill };
            button_Import = new Button { Text = MainAdministrationDialog_lng.Import, Size = new Size(75, 23), Anchor = AnchorStyles.Right };
            var cancel = new Button { Text = MainAdministrationDialog_lng.Cancel, Size = new Size(75, 23), Anchor = AnchorStyles.Right, DialogResult = DialogResult.Cancel };
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, Height = 33 };
            buttons.Controls.AddRange(new Control[] { cancel, button_Import });
            button_Import.Click += button_Import_Click;
            Controls.AddRange(new Control[] { importSettingsControl, sqlSelectionControl, buttons });
            CancelButton = cancel;
            ClientSize = new Size(760, 760);
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
    }
}
