/*
 * Collects an Oracle data source, user name and password, and turns them into a connection string
 * through a DBGeneral set to the Oracle connection type. Callers may seed the fields by assigning
 * ConnectionString and attach a CscDatabase before showing the dialog. The Test and OK buttons
 * both run TestConnection, which builds a fresh DBGeneral from the current text and records
 * whether it connected. A failed test on OK sets a flag that makes FormClosing cancel the close.
 * When the dialog does close with OK, FormClosed copies the recorded connection state back to the
 * attached CscDatabase.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using Galtarix.Cascade.Project;

namespace Galtarix.Database.Forms
{
    /// <summary>
    /// Dialog to enter and test an Oracle database connection.
    /// </summary>
    public partial class dlgOracleDBConn : System.Windows.Forms.Form
    {
        private const int nCONTEXTID = 3221;

        internal System.Windows.Forms.Panel pnODBC;
        internal Infragistics.Win.Misc.UltraGroupBox gbLogin;
        internal System.Windows.Forms.TextBox txtPwd;
        internal System.Windows.Forms.TextBox txtUserName;
        internal System.Windows.Forms.Label lblPwd;
        internal System.Windows.Forms.Label lblUserName;
        internal Infragistics.Win.Misc.UltraGroupBox gbDataSource;
        internal System.Windows.Forms.Label lblDataSrc;
        internal System.Windows.Forms.TextBox txtDataSrc;
        internal Infragistics.Win.Misc.UltraButton cmTest;
        internal Infragistics.Win.Misc.UltraButton btnHelp;
        internal Infragistics.Win.Misc.UltraButton OK_Button;
        internal Infragistics.Win.Misc.UltraButton Cancel_Button;
        private string _DataSource = string.Empty;
        private string _OracleName = string.Empty;
        private string _ConStr;
        /// <summary>
        /// Starts out with only the connection type; TestConnection replaces it with an instance
        /// that also carries the built connection string.
        /// </summary>
        private DBGeneral dbDealer = new DBGeneral(CnTyp.eCTORACLE);
        private bool bCancel = false;
        private string msgboxtitle = "";
        private CscDatabase _cscDatabase = null;
        private System.Resources.ResourceManager m_oResMgr = new System.Resources.ResourceManager("Galtarix.Database.Forms.dlgOracleDBConn_lng", typeof(dlgOracleDBConn).Module.Assembly);
        /// <summary>
        /// Starts from the attached CscDatabase's state and is overwritten by each connection test;
        /// it is written back only when the dialog closes with OK.
        /// </summary>
        CscDatabaseConnectionState _connectionState;

        private event HelpCalledEeventHandler HelpCaled;

		public dlgOracleDBConn()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

		}

        public dlgOracleDBConn(HelpCalledEeventHandler HelpEvent)
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();
            // Dialogs built with the parameterless constructor have no subscriber, so F1 and the
            // Help button do nothing on them.
            HelpCaled += HelpEvent;

        }

        private void dlgDBConn_Load(object sender, EventArgs e)
        {
            FillOracle();
            // Shows the server name left by an earlier ConnectionString assignment, so that
            // assignment must happen before the form loads to be visible.
            txtDataSrc.Text = _OracleName;
            txtDataSrc.Focus();
        }

        /// <summary>
        ///Private method to Fill the Oracle database.
        /// </summary>
        private void FillOracle()
        {
        }

        /// <summary>
        /// Connection string
        /// </summary>
        public string ConnectionString
        {
            get
            {
                // Rebuilt from the text boxes on every read, so it reflects edits made after the
                // last test.
                _ConStr = BuildConnStr(txtDataSrc.Text, txtUserName.Text, txtPwd.Text);
                return _ConStr;
            }
            set
            {
                string server = string.Empty, catalog = string.Empty, user = string.Empty, pass = string.Empty;
                int authType = -1;
                // Catalog and authentication type are parsed but dropped, because this dialog only
                // edits the data source, user name and password.
                dbDealer.ParseConnStr(value, ref server, ref catalog, ref authType, ref user, ref pass);
                _OracleName = server;
                txtDataSrc.Text = _OracleName;
                txtUserName.Text = user;
                txtPwd.Text = pass;
            }
        }

        /// <summary>
        ///Private method to Fill the Data source string.
        /// <param name="DS">Oracle DataSource parameters as string</param>
        /// <param name="uID">Oracle User name </param>
        /// <param name="PWD">Oracle PassWord</param>
        /// </summary>
        private string BuildConnStr(string DS, string uID, string PWD)
        {
            // The catalog is always passed as empty.
            _ConStr = dbDealer.BuildConnStr(DS, string.Empty, uID, PWD);
            return _ConStr;
        }

        /// <summary>
        /// Oracle DataSource Form OK button Implementation.
        /// </summary>
        private void OK_Button_Click(object sender, EventArgs e)
        {
            if (TestConnection())
            {
                this.DialogResult = DialogResult.OK;
                this.Close();
            }
            else
            {
                // The OK button's DialogResult would otherwise close the form; this flag makes
                // dlgDBConn_FormClosing cancel that close so the user can correct the input.
                bCancel = true;
                return;
            }

        } // OK_Button_Click


        /// <summary>
        /// Oracle DataSource Form Cancel button Implementation.
        /// </summary>
        private void Cancel_Button_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Oracle DataSource Form Test Connection button Implementation.
        /// </summary>
        private void cmTest_Click(object sender, EventArgs e)
        {
            if (TestConnection())
            {
                System.Windows.Forms.MessageBox.Show(m_oResMgr.GetString("ConnectionS"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private bool TestConnection()
        {
            bool ret = false;

            try
            {
                // A password with an empty user name is cleared after a warning, and the test
                // still runs with neither a user name nor a password.
                if (txtUserName.Text.Trim() == string.Empty && txtPwd.Text.Trim().Length > 0)
                {
                    txtPwd.Text = string.Empty;
                    System.Windows.Forms.MessageBox.Show(m_oResMgr.GetString("PwdToEmpty"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
                string conStr = BuildConnStr(txtDataSrc.Text, txtUserName.Text, txtPwd.Text);
                // A new DBGeneral is created on every test, so the check always uses the text
                // currently in the boxes.
                dbDealer = new DBGeneral(conStr, CnTyp.eCTORACLE);
                this.Cursor = Cursors.WaitCursor;
                ret = dbDealer.checkConnection();
                if (!ret)
                {
                    MessageBox.Show(m_oResMgr.GetString("ConnectionF"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                    _connectionState = CscDatabaseConnectionState.eCscDatabaseError;
                }
                else
                {
                    _connectionState = CscDatabaseConnectionState.eCscDatabaseOk;
                }
                return ret;
            }
            catch
            {
                // Any exception counts as a failed connection and shows the same message as a
                // false result.
                MessageBox.Show(m_oResMgr.GetString("ConnectionF"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
                _connectionState = CscDatabaseConnectionState.eCscDatabaseError;
                return ret;
            }
            finally
            {
                // Restores the cursor on success, failure and exception alike.
                this.Cursor = Cursors.Default;
            }
        }

        private void dlgDBConn_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (bCancel)
            {
                // The flag is reset here so that only one close is blocked per failed test and the
                // next close attempt goes through.
                bCancel = false;
                e.Cancel = true;
            }
        }

        public string MsgBoxTitle
        {
            get { return msgboxtitle; }
            set { msgboxtitle = value; }
        }

        private void dlgOracleDBConn_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (this.DialogResult == DialogResult.OK)
            {
                // The CscDatabase property must have been set before the dialog closes with OK,
                // because the stored state is written to it here.
                _cscDatabase.ConnectionState = _connectionState;
            }
        }

        public CscDatabase CscDatabase
        {
            set
            {
                _cscDatabase = value;
                _connectionState = _cscDatabase.ConnectionState;
            }
        }

        #region HelpButtonImplementation
        protected virtual void OnHelpCalled()
        {
            if (HelpCaled != null)
            {
                HelpCaled(this, new HelpCalledEventArgs(nCONTEXTID));
            }
        }
        private void dlgOracleDBConn_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.F1)
            {
                // Only reached for keys typed into controls because KeyPreview is enabled on the
                // form.
                this.OnHelpCalled();
            }
        }
        private void btnHelp_Click(object sender, EventArgs e)
        {
            this.OnHelpCalled();
        }
        #endregion HelpButtonImplementation 
    }
}
