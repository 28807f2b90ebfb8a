/*
 * A Windows Forms dialog that lets the user choose a SQL Server instance, an authentication mode
 * and a database, and hands back a connection string. On load, a preset string is parsed into the
 * controls through the DBGeneral helper. Server names are enumerated lazily on first drop-down or
 * by the refresh button. The database list is loaded on demand and cleared whenever the server,
 * credentials or authentication mode change. Catalog loads and connection tests record their
 * outcome in a shared state field, which is copied to the assigned CscDatabase only when the
 * dialog closes with OK, so that property must be set before such a close.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.Sql;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using Galtarix.Cascade.Project;

namespace Galtarix.Database.Forms
{
    public class dlgDBConn : Form
    {
        /// <summary>
        /// Created without a connection string and used for building, parsing and catalog listing;
        /// TestConnection replaces it with an instance bound to the string it tests.
        /// </summary>
        private DBGeneral dbDealer = new DBGeneral(CnTyp.eCTSQL);
        /// <summary>
        /// Holds the preset string parsed on Load; OK_Button_Click overwrites it with the built
        /// string only after both connection tests pass.
        /// </summary>
        private string _ConStr = String.Empty;
        /// <summary>
        /// Set by the failing paths of OK_Button_Click so that FormClosing vetoes exactly one
        /// close, the one triggered by the OK button's DialogResult.
        /// </summary>
        private bool bCancel = false;
        /// <summary>
        /// Becomes true once server enumeration has run, so the drop-down does not enumerate again;
        /// the refresh button enumerates regardless.
        /// </summary>
        private bool filled = false;
        private System.Resources.ResourceManager m_oResMgr = new System.Resources.ResourceManager("Galtarix.Database.Forms.dlgDBConn_lng", typeof(dlgDBConn).Module.Assembly);
        private string msgboxtitle = String.Empty;
        private CscDatabase _cscDatabase;
        /// <summary>
        /// Outcome of the last catalog load or connection test, written back to _cscDatabase only
        /// when the dialog closes with OK.
        /// </summary>
        private CscDatabaseConnectionState _connectionState;
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Help context id sent with every HelpCaled event.
        /// </summary>
        private const int nCONTEXTID = 3211;
        private event HelpCalledEeventHandler HelpCaled;

        public dlgDBConn()
        {
            this.InitializeComponent();
        }

        public dlgDBConn(HelpCalledEeventHandler HelpEvent)
        {
            this.InitializeComponent();
            // The caller's handler receives F1 presses and help button clicks through
            // OnHelpCalled.
            this.HelpCaled += HelpEvent;
        }

        //===================================================================
        // Properties and Methods
        //===================================================================

        public string ConnectionString
        {
            get
            {
                this.BuildConnStr(this.cbServers.Text, this.txtName.Text, this.txtPasswd.Text, this.cbDB.Text);
                // Returns the stored string: the value given to the setter, or the string saved by
                // a successful OK.
                return this._ConStr;
            }
            set
            {
                // Set this before showing the dialog, since Load parses it into the controls.
                this._ConStr = value;
            }
        }

        public string MsgBoxTitle
        {
            get
            {
                return this.msgboxtitle;
            }

            set
            {
                this.msgboxtitle = value;
            }
        }

        public CscDatabase CscDatabase
        {
            set
            {
                _cscDatabase = value;
                // Captures the current state as a baseline, so closing with OK writes it back
                // unchanged if no test or catalog load ran.
                _connectionState = _cscDatabase.ConnectionState;
            }
        }

        //===================================================================
        // Internal methods
        //===================================================================

        private void fillCatalogs()
        {
            // Clearing first means a failed load leaves the list empty, so cbDB_DropDown tries
            // again on the next drop-down.
            this.cbDB.Items.Clear();
            if (this.cbServers.Text.Trim() == string.Empty)
            {
                // An empty server name returns silently with no message.
                _connectionState = CscDatabaseConnectionState.CscDatabaseConnectionNotConfigured;
                return;
            }

            // SQL authentication needs a user name; Windows authentication skips this check.
            if (this.rbSQL.Checked && this.txtName.Text.Trim() == string.Empty)
            {
                MessageBox.Show(string.Format(m_oResMgr.GetString("WrongUser"), this.txtName.Text.Trim()), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                _connectionState = CscDatabaseConnectionState.CscDatabaseConnectionNotConfigured;
                return;
            }

            try
            {
                // The catalog argument is empty so that the databases of the whole server are
                // listed; the helper takes its arguments as server, catalog, user, password.
                List<string> s = this.dbDealer.GetDatabaseCatalog(this.dbDealer.BuildConnStr(this.cbServers.Text, string.Empty, this.txtName.Text, this.txtPasswd.Text));
                foreach (string oneDB in s)
                {
                    this.cbDB.Items.Add(oneDB);
                }
            }
            catch (Exception)
            {
                // Any exception from listing is reported with the same wrong-user message as a
                // missing name.
                _connectionState = CscDatabaseConnectionState.CscDatabaseConnectionNotConfigured;
                MessageBox.Show(string.Format(m_oResMgr.GetString("WrongUser"), this.txtName.Text.Trim()), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>
        /// Returns true only when a server is named, SQL authentication has a user name, and
        /// checkConnection succeeds. Every other path sets the state to NotConfigured. The two
        /// flags control only whether success and failure messages appear.
        /// </summary>
        private bool TestConnection(bool showSucessMessage, bool showFailMessage)
        {
            bool b = false;
            string cs;
            if (this.cbServers.Text.Trim() != string.Empty)
            {
                if (this.rbSQL.Checked && this.txtName.Text.Trim() == string.Empty)
                {
                    if (showFailMessage)
                    {
                        MessageBox.Show(this.m_oResMgr.GetString("ConnectionF"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    }
                    _connectionState = CscDatabaseConnectionState.CscDatabaseConnectionNotConfigured;
                    return b;
                }

                cs = this.BuildConnStr(this.cbServers.Text, this.txtName.Text, this.txtPasswd.Text, this.cbDB.Text);
                // Replaces the shared helper, so later catalog and parse calls use the instance
                // built for this string.
                this.dbDealer = new DBGeneral(cs, CnTyp.eCTSQL);
                b = this.dbDealer.checkConnection();
                if (b)
                {
                    if (showSucessMessage)
                    {
                        MessageBox.Show(this.m_oResMgr.GetString("ConnectionS"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
                    }
                    _connectionState = CscDatabaseConnectionState.CscDatabaseConnectionEstablished;
                }
                else
                {
                    if (showFailMessage)
                    {
                        MessageBox.Show(this.m_oResMgr.GetString("ConnectionF"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    }
                    _connectionState = CscDatabaseConnectionState.CscDatabaseConnectionNotConfigured;
                }
            }
            else
            {
                if (showFailMessage)
                {
                    MessageBox.Show(this.m_oResMgr.GetString("ConnectionF"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                }
                _connectionState = CscDatabaseConnectionState.CscDatabaseConnectionNotConfigured;
            }
            return b;
        }

        private void FillServers()
        {
            // Each row's column 0 is the server name and column 1 the instance name, for example
            // "HOST" and "SQLEXPRESS", which become "HOST\SQLEXPRESS"; an empty instance leaves
            // just "HOST".
            SqlDataSourceEnumerator instance = SqlDataSourceEnumerator.Instance;
            System.Data.DataTable dT = instance.GetDataSources();
            // The list is cleared only when at least one source is found, so an empty enumeration
            // keeps the earlier entries.
            if (dT.Rows.Count > 0)
            {
                this.cbServers.Items.Clear();
                foreach (System.Data.DataRow row in dT.Rows)
                {
                    if (row[1].ToString() == string.Empty)
                    {
                        this.cbServers.Items.Add(row[0]);
                    }
                    else
                    {
                        string svr = row[0].ToString() + @"\" + row[1].ToString();
                        this.cbServers.Items.Add(svr);
                    }
                }
            }
        }

        private void SetFormStatus(string ConStr)
        {
            string ds = string.Empty;
            string db = string.Empty;
            string uID = string.Empty;
            string pwd = string.Empty;
            // Default for when ParseConnStr leaves the flag untouched; any value other than 0
            // selects SQL authentication below.
            int intgSecu = 1;

            this.dbDealer.ParseConnStr(ConStr, ref ds, ref db, ref intgSecu, ref uID, ref pwd);
            // Setting the server text fires cbServers_TextChanged, which clears cbDB; this happens
            // before fillCatalogs, so the loaded list survives.
            this.cbServers.Text = ds;
            if (intgSecu == 0)
            {
                // Checking rbWin fires rbSQL_CheckedChanged, which disables and clears the
                // credential boxes.
                this.rbWin.Checked = true;
            }
            else
            {
                this.rbSQL.Checked = true;
                this.txtName.Text = uID;
                this.txtPasswd.Text = pwd;
            }

            // The server is contacted for a catalog only when the preset string names a database.
            if (db != string.Empty)
            {
                this.Cursor = Cursors.WaitCursor;
                this.fillCatalogs();
                this.cbDB.Text = db;
                this.Cursor = Cursors.Default;
            }
        }

        private string BuildConnStr(String DS, string uID, string PWD, string catalog)
        {
            // Reorders the wrapper's (server, user, password, catalog) into the helper's (server,
            // catalog, user, password).
            return this.dbDealer.BuildConnStr(DS, catalog, uID, PWD);
        }
        //===================================================================
        // Auto generated methods
        //===================================================================

        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2213:DisposableFieldsShouldBeDisposed", Justification = "No reason needed")]
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }

            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(dlgDBConn));
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            this.pnSQL = new System.Windows.Forms.Panel();
            this.cmRefreshSrv = new Infragistics.Win.Misc.UltraButton();
            this.cbServers = new System.Windows.Forms.ComboBox();
            this.GroupBox1 = new Infragistics.Win.Misc.UltraGroupBox();
            this.cbDB = new System.Windows.Forms.ComboBox();
            this.Label4 = new System.Windows.Forms.Label();
            this.GroupBox2 = new Infragistics.Win.Misc.UltraGroupBox();
            this.txtPasswd = new System.Windows.Forms.TextBox();
            this.txtName = new System.Windows.Forms.TextBox();
            this.rbWin = new System.Windows.Forms.RadioButton();
            this.rbSQL = new System.Windows.Forms.RadioButton();
            this.lbUser = new System.Windows.Forms.Label();
            this.lbPwd = new System.Windows.Forms.Label();
            this.Label1 = new System.Windows.Forms.Label();
            this.Label2 = new System.Windows.Forms.Label();
            this.btnHelp = new Infragistics.Win.Misc.UltraButton();
            this.OK_Button = new Infragistics.Win.Misc.UltraButton();
            this.Cancel_Button = new Infragistics.Win.Misc.UltraButton();
            this.cmTest = new Infragistics.Win.Misc.UltraButton();
            this.pnSQL.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GroupBox1)).BeginInit();
            this.GroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GroupBox2)).BeginInit();
            this.GroupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnSQL
            // 
            resources.ApplyResources(this.pnSQL, "pnSQL");
            this.pnSQL.Controls.Add(this.cmRefreshSrv);
            this.pnSQL.Controls.Add(this.cbServers);
            this.pnSQL.Controls.Add(this.GroupBox1);
            this.pnSQL.Controls.Add(this.GroupBox2);
            this.pnSQL.Controls.Add(this.Label1);
            this.pnSQL.Name = "pnSQL";
            // 
            // cmRefreshSrv
            // 
            resources.ApplyResources(this.cmRefreshSrv, "cmRefreshSrv");
            this.cmRefreshSrv.Name = "cmRefreshSrv";
            this.cmRefreshSrv.Click += new System.EventHandler(this.cmRefreshSrv_Click);
            // 
            // cbServers
            // 
            this.cbServers.FormattingEnabled = true;
            resources.ApplyResources(this.cbServers, "cbServers");
            this.cbServers.Name = "cbServers";
            this.cbServers.Sorted = true;
            this.cbServers.DropDown += new System.EventHandler(this.cbServers_DropDown);
            this.cbServers.TextChanged += new System.EventHandler(this.cbServers_TextChanged);
            // 
            // GroupBox1
            // 
            this.GroupBox1.Controls.Add(this.cbDB);
            this.GroupBox1.Controls.Add(this.Label4);
            resources.ApplyResources(this.GroupBox1, "GroupBox1");
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003;
            // 
            // cbDB
            // 
            this.cbDB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cbDB.FormattingEnabled = true;
            resources.ApplyResources(this.cbDB, "cbDB");
            this.cbDB.Name = "cbDB";
            this.cbDB.DropDown += new System.EventHandler(this.cbDB_DropDown);
            // 
            // Label4
            // 
            resources.ApplyResources(this.Label4, "Label4");
            this.Label4.BackColor = System.Drawing.Color.Transparent;
            this.Label4.Name = "Label4";
            // 
            // GroupBox2
            // 
            this.GroupBox2.Controls.Add(this.txtPasswd);
            this.GroupBox2.Controls.Add(this.txtName);
            this.GroupBox2.Controls.Add(this.rbWin);
            this.GroupBox2.Controls.Add(this.rbSQL);
            this.GroupBox2.Controls.Add(this.lbUser);
            this.GroupBox2.Controls.Add(this.lbPwd);
            resources.ApplyResources(this.GroupBox2, "GroupBox2");
            this.GroupBox2.Name = "GroupBox2";
            this.GroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003;
            // 
            // txtPasswd
            // 
            resources.ApplyResources(this.txtPasswd, "txtPasswd");
            this.txtPasswd.Name = "txtPasswd";
            this.txtPasswd.TextChanged += new System.EventHandler(this.txtNameOrPwd_TextChanged);
            // 
            // txtName
            // 
            resources.ApplyResources(this.txtName, "txtName");
            this.txtName.Name = "txtName";
            this.txtName.TextChanged += new System.EventHandler(this.txtNameOrPwd_TextChanged);
            // 
            // rbWin
            // 
            resources.ApplyResources(this.rbWin, "rbWin");
            this.rbWin.BackColor = System.Drawing.Color.Transparent;
            this.rbWin.Name = "rbWin";
            this.rbWin.UseVisualStyleBackColor = false;
            // 
            // rbSQL
            // 
            resources.ApplyResources(this.rbSQL, "rbSQL");
            this.rbSQL.BackColor = System.Drawing.Color.Transparent;
            this.rbSQL.Checked = true;
            this.rbSQL.Name = "rbSQL";
            this.rbSQL.TabStop = true;
            this.rbSQL.UseVisualStyleBackColor = false;
            this.rbSQL.CheckedChanged += new System.EventHandler(this.rbSQL_CheckedChanged);
            // 
            // lbUser
            // 
            resources.ApplyResources(this.lbUser, "lbUser");
            this.lbUser.BackColor = System.Drawing.Color.Transparent;
            this.lbUser.Name = "lbUser";
            // 
            // lbPwd
            // 
            resources.ApplyResources(this.lbPwd, "lbPwd");
            this.lbPwd.BackColor = System.Drawing.Color.Transparent;
            this.lbPwd.Name = "lbPwd";
            // 
            // Label1
            // 
            resources.ApplyResources(this.Label1, "Label1");
            this.Label1.Name = "Label1";
            // 
            // Label2
            // 
            resources.ApplyResources(this.Label2, "Label2");
            this.Label2.Name = "Label2";
            // 
            // btnHelp
            // 
            appearance6.Image = ((object)(resources.GetObject("Appearance6.Image")));
            resources.ApplyResources(appearance6, "Appearance6");
            resources.ApplyResources(appearance6.FontData, "Appearance6.FontData");
            appearance6.ForceApplyResources = "|FontData";
            this.btnHelp.Appearance = appearance6;
            resources.ApplyResources(this.btnHelp, "btnHelp");
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Click += new System.EventHandler(this.btnHelp_Click);
            // 
            // OK_Button
            // 
            this.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.OK_Button, "OK_Button");
            this.OK_Button.Name = "OK_Button";
            this.OK_Button.Click += new System.EventHandler(this.OK_Button_Click);
            // 
            // Cancel_Button
            // 
            this.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.Cancel_Button, "Cancel_Button");
            this.Cancel_Button.Name = "Cancel_Button";
            // 
            // cmTest
            // 
            resources.ApplyResources(this.cmTest, "cmTest");
            this.cmTest.Name = "cmTest";
            this.cmTest.Click += new System.EventHandler(this.cmTest_Click);
            // 
            // dlgDBConn
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.cmTest);
            this.Controls.Add(this.btnHelp);
            this.Controls.Add(this.OK_Button);
            this.Controls.Add(this.Cancel_Button);
            this.Controls.Add(this.pnSQL);
            this.Controls.Add(this.Label2);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "dlgDBConn";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.dlgDBConn_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.dlgDBConn_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.dlgDBConn_FormClosed);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dlgDBConn_KeyDown);
            this.pnSQL.ResumeLayout(false);
            this.pnSQL.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GroupBox1)).EndInit();
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.GroupBox2)).EndInit();
            this.GroupBox2.ResumeLayout(false);
            this.GroupBox2.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        internal System.Windows.Forms.Panel pnSQL;
        internal System.Windows.Forms.Label Label1;
        internal UltraGroupBox GroupBox1;
        internal System.Windows.Forms.ComboBox cbDB;
        internal System.Windows.Forms.Label Label4;
        internal System.Windows.Forms.ComboBox cbServers;
        internal UltraGroupBox GroupBox2;
        internal System.Windows.Forms.RadioButton rbWin;
        internal System.Windows.Forms.RadioButton rbSQL;
        internal System.Windows.Forms.Label lbPwd;
        internal System.Windows.Forms.Label lbUser;
        internal System.Windows.Forms.TextBox txtPasswd;
        internal System.Windows.Forms.TextBox txtName;
        internal System.Windows.Forms.Label Label2;
        internal UltraButton btnHelp;
        internal UltraButton OK_Button;
        internal UltraButton Cancel_Button;
        internal UltraButton cmTest;
        internal UltraButton cmRefreshSrv;

        //=====================================================================
        // Control Events
        //=====================================================================

        private void dlgDBConn_Load(System.Object sender, System.EventArgs e)
        {
            // Fills the controls from the preset string before focusing the server box.
            this.SetFormStatus(this._ConStr);
            this.cbServers.Focus();
        }

        //=====================================================================
        // Buttons Click
        //=====================================================================

        private void OK_Button_Click(System.Object sender, System.EventArgs e)
        {
            // The first test is silent and shows its own message instead. bCancel makes
            // FormClosing reject the close that the OK button's DialogResult would otherwise
            // cause.
            if (this.TestConnection(false, false) != true)
            {
                MessageBox.Show(this.m_oResMgr.GetString("ConnectionF"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
                this.bCancel = true;
                return;
            }

            // A reachable server still needs a chosen database before the dialog can accept.
            if (this.cbDB.Text.Trim() == string.Empty)
            {
                MessageBox.Show(this.m_oResMgr.GetString("DatabaseNameNotSelected"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                this.bCancel = true;
                return;
            }

            string cs = this.BuildConnStr(this.cbServers.Text, this.txtName.Text, this.txtPasswd.Text, this.cbDB.Text);
            this.Cursor = Cursors.WaitCursor;
            // The second test includes the selected catalog and shows only its failure message.
            bool bResult = this.TestConnection(false, true);
            if (bResult)
            {
                this._ConStr = cs;
                this.DialogResult = DialogResult.OK;
                this.Close();
            }
            else
            {
                this.bCancel = true;
            }
            this.Cursor = Cursors.Default;
        }

        private void cmRefreshSrv_Click(System.Object sender, System.EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;
            this.FillServers();
            // Marks the list as loaded, so opening the drop-down afterwards does not enumerate
            // again.
            this.filled = true;
            this.Cursor = Cursors.Default;
        }

        private void cmTest_Click(System.Object sender, System.EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;
            this.TestConnection(true, true);
            this.Cursor = Cursors.Default;
        }

        private void dlgDBConn_FormClosing(System.Object sender, FormClosingEventArgs e)
        {
            if (this.bCancel)
            {
                // The flag is consumed here, so a later Cancel or window close goes through.
                this.bCancel = false;
                e.Cancel = true;
            }
        }

        private void dlgDBConn_FormClosed(System.Object sender, FormClosedEventArgs e)
        {
            // Only an OK close writes the state back; it dereferences _cscDatabase, which the
            // CscDatabase setter must have assigned.
            if (DialogResult == DialogResult.OK)
            {
                _cscDatabase.ConnectionState = _connectionState;
            }
        }

        private void cbServers_TextChanged(System.Object sender, System.EventArgs e)
        {
            // The loaded databases belong to the previous server, so the list is emptied and the
            // next drop-down reloads it.
            this.cbDB.Items.Clear();
        }

        private void dlgDBConn_KeyDown(System.Object sender, System.Windows.Forms.KeyEventArgs e)
        {
            if (e.KeyCode == Keys.F1)
            {
                OnHelpCalled();
            }
        }

        private void cbServers_DropDown(System.Object sender, System.EventArgs e)
        {
            if (this.filled == false)
            {
                this.Cursor = Cursors.WaitCursor;
                this.FillServers();
                this.filled = true;
                this.Cursor = Cursors.Default;
            }
        }

        private void rbSQL_CheckedChanged(System.Object sender, System.EventArgs e)
        {
            // Fires both when rbSQL gains and when it loses its check. Windows authentication
            // disables the credential fields and empties them, which also fires
            // txtNameOrPwd_TextChanged.
            if (this.rbWin.Checked)
            {
                this.lbPwd.Enabled = false;
                this.lbUser.Enabled = false;
                this.txtName.Enabled = false;
                this.txtPasswd.Enabled = false;
                this.txtName.Text = string.Empty;
                this.txtPasswd.Text = string.Empty;
            }
            else
            {
                this.lbPwd.Enabled = true;
                this.lbUser.Enabled = true;
                this.txtName.Enabled = true;
                this.txtPasswd.Enabled = true;
                this.txtName.Focus();
            }
            // Databases visible under the old credentials may differ, so the list is emptied and
            // reloaded on the next drop-down.
            this.cbDB.Items.Clear();
        }

        private void cbDB_DropDown(System.Object sender, System.EventArgs e)
        {
            // Loads only when empty, so every clear elsewhere in the dialog leads to a fresh load
            // here.
            if (this.cbDB.Items.Count == 0)
            {
                this.Cursor = Cursors.WaitCursor;
                this.fillCatalogs();
                this.Cursor = Cursors.Default;
            }
        }

        private void txtNameOrPwd_TextChanged(System.Object sender, System.EventArgs e)
        {
            // Changed credentials invalidate the loaded database list.
            this.cbDB.Items.Clear();
        }

        private void btnHelp_Click(System.Object sender, System.EventArgs e)
        {
            OnHelpCalled();
        }

        protected virtual void OnHelpCalled()
        {
            // The event is raised only when a handler is attached, for example through the
            // constructor that takes one.
            if (HelpCaled != null)
            {
                HelpCaled(this, new HelpCalledEventArgs(nCONTEXTID));
            }
        }
    }
}
