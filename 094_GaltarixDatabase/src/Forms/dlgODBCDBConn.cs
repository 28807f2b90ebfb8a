/*
 * Shows a modal dialog for picking an ODBC data source, entering a user name and password, and
 * testing the connection. The data source list is read from the machine's registry first and then
 * from the current user's. The ConnectionString property parses an incoming string into the fields
 * and rebuilds one from them on each read. OK closes the dialog only when a connection test
 * passes; otherwise the close is cancelled. On an OK close, the last test result is copied into
 * the CscDatabase object, so that property must be set before the dialog closes with OK.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;
using Galtarix.Cascade.Project;
using System.Resources;

namespace Galtarix.Database.Forms
{
	public class dlgODBCDBConn : System.Windows.Forms.Form
	{
		#region Help Stuff

		private const int nCONTEXTID = 3212;
		private HelpCalledEeventHandler HelpEvent;
		/// <summary>
		/// Adds and removes handlers without a lock. CompareExchange swaps in the combined delegate
		/// only if the field still holds the value read; if another thread changed it in between,
		/// the loop retries with the new value.
		/// </summary>
		private event HelpCalledEeventHandler HelpCaled
		{
			add
			{
				HelpCalledEeventHandler expectedHandler;
				HelpCalledEeventHandler currentHandler = this.HelpEvent;
				do
				{
					expectedHandler = currentHandler;
					currentHandler = System.Threading.Interlocked.CompareExchange(
						ref this.HelpEvent,
						(HelpCalledEeventHandler)Delegate.Combine(expectedHandler, value),
						currentHandler);
				}
				while (currentHandler != expectedHandler);
			}
			remove
			{
				HelpCalledEeventHandler expectedHandler;
				HelpCalledEeventHandler currentHandler = this.HelpEvent;
				do
				{
					expectedHandler = currentHandler;
					currentHandler = System.Threading.Interlocked.CompareExchange(
						ref this.HelpEvent,
						(HelpCalledEeventHandler)Delegate.Remove(expectedHandler, value),
						currentHandler);
				}
				while (currentHandler != expectedHandler);
			}
		}
		/// <summary>
		/// Raises the help event with this dialog's fixed context id. Nothing happens if no handler
		/// was attached through the second constructor.
		/// </summary>
		protected virtual void OnHelpCalled()
		{
			if (this.HelpEvent != null)
				HelpEvent(this, new HelpCalledEventArgs(nCONTEXTID));
		}
		#endregion
		#region Variable declarations
		internal System.Windows.Forms.Panel pnODBC;
		internal Infragistics.Win.Misc.UltraGroupBox gbLogin;
		internal System.Windows.Forms.TextBox txtPwd;
		internal System.Windows.Forms.TextBox txtUserName;
		internal System.Windows.Forms.Label lblPwd;
		internal System.Windows.Forms.Label lblUserName;
		internal System.Windows.Forms.ComboBox cboDataSrc;
		internal System.Windows.Forms.Label lblDataSrc;
		/// <summary>
		/// Holds the last string built by BuildConnStr.
		/// </summary>
		private string _ConStr;
		private string _DataSource = string.Empty;
		/// <summary>
		/// Set when OK fails its test, so the next FormClosing cancels the close that the OK
		/// button's DialogResult would otherwise cause.
		/// </summary>
		private bool bCancel = false;
		/// <summary>
		/// Remembers the chosen data source so it can be selected again after the list is cleared
		/// and refilled.
		/// </summary>
		private string _OdbcName = string.Empty;
		/// <summary>
		/// Starts as an ODBC-typed helper used for parsing. TestConnection replaces it with one
		/// built from the current connection string.
		/// </summary>
		private DBGeneral dbDealer = new DBGeneral(CnTyp.eCTODBC);
		private string msgboxtitle = "";
		private CscDatabase _cscDatabase;
		private CscDatabaseConnectionState _connectionState;
		private System.Resources.ResourceManager m_oResMgr = new ResourceManager("Galtarix.Database.Forms.dlgODBCDBConn_lng", typeof(dlgDBConn).Module.Assembly);
		#endregion
		internal Infragistics.Win.Misc.UltraButton cmTest;
		internal Infragistics.Win.Misc.UltraButton btnHelp;
		internal Infragistics.Win.Misc.UltraButton OK_Button;
		internal Infragistics.Win.Misc.UltraButton Cancel_Button;
		internal Infragistics.Win.Misc.UltraButton cmRefresh;
		private System.ComponentModel.IContainer components;
		#region Constructors
		public dlgODBCDBConn()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}
		public dlgODBCDBConn(HelpCalledEeventHandler HelpEvent)
		{
			InitializeComponent();
            HelpCaled += HelpEvent;
		}
		#endregion
		#region Events
		/// <summary>
		/// Selects _OdbcName after filling the list, because the ConnectionString setter may run
		/// before Load, while the list is still empty.
		/// </summary>
		private void dlgDBConn_Load(object sender, System.EventArgs e)
		{
			FillODBC();
            cboDataSrc.Text = _OdbcName;
			cboDataSrc.Focus();
		}
		/// <summary>
		/// Each registry read is wrapped in its own try. A missing key makes OpenSubKey return
		/// null, so the access to ValueCount throws and that hive is skipped without affecting the
		/// other.
		/// </summary>
		private void FillODBC()
		{
			int duplicateCount = 0;
			this.cboDataSrc.Items.Clear();
			try
			{
				RegistryKey reg = Registry.LocalMachine.OpenSubKey(@"Software\ODBC\ODBC.INI\ODBC Data Sources");
				if (reg.ValueCount > 0)
				{
					foreach (string item in reg.GetValueNames())
					{
						cboDataSrc.Items.Add(item);
					}
				}
				reg.Close();
			}
			catch
			{
			}
			try
			{
				// User DSNs are added only if no entry with the same name is already listed. For
				// example, a user DSN with the same name as a system DSN is counted and triggers a
				// single warning after the loop.
				RegistryKey reg = Registry.CurrentUser.OpenSubKey(@"Software\ODBC\ODBC.INI\ODBC Data Sources");
				if (reg.ValueCount > 0)
				{
					foreach (string item in reg.GetValueNames())
					{
						if (!this.cboDataSrc.Items.Contains(item))
						{
							cboDataSrc.Items.Add(item);
						}
						else
						{
							duplicateCount++;
						}
					}
					if (duplicateCount > 0)
					{
						this._connectionState = CscDatabaseConnectionState.CscDatabaseConnectionStateFailed;
						MessageBox.Show(this.m_oResMgr.GetString("USER_DSN_NAME_SAME_AS_SYSTEM"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					}
				}
				reg.Close();
			}
			catch
			{
			}
		}
		public string ConnectionString
		{
			// Rebuilt from the current controls on every read, so it reflects edits made after the
			// setter ran.
			get 
			{
				_ConStr = BuildConnStr(cboDataSrc.Text, this.txtUserName.Text, this.txtPwd.Text);
	            return _ConStr;
			}
			set 
			{
				string dsn=string.Empty;
                string uid=string.Empty; 
				string pwd=string.Empty; 
				string filepath=string.Empty; 
				int port=-1;
				// The file path and port filled in by ParseConnStr are not used by this dialog.
				dbDealer.ParseConnStr(value,ref dsn,ref filepath,ref port,ref uid,ref pwd);
				this._OdbcName=dsn;
				cboDataSrc.Text=this._OdbcName;
				txtUserName.Text=uid;
				txtPwd.Text=pwd;
			}
		}
		private string BuildConnStr(string DS, string uID, string PWD)
		{
			_ConStr = dbDealer.BuildConnStr(DS, string.Empty, uID, PWD);
			return _ConStr;
		}
		/// <summary>
		/// A failed test keeps the dialog open by setting bCancel, which FormClosing consumes.
		/// </summary>
		private void OK_Button_Click(object sender, System.EventArgs e)
		{
			if (TestConnection(false)) 
			{
				this._connectionState = CscDatabaseConnectionState.CscDatabaseConnectionStateSucceeded;
				this.DialogResult = DialogResult.OK;
			    Close();
			}  
		    else
		    {
				this.bCancel = true;
				this._connectionState = CscDatabaseConnectionState.CscDatabaseConnectionStateFailed;
				MessageBox.Show(this.m_oResMgr.GetString("ConnectionF"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
			}
		}
		private void Cancel_Button_Click(object sender, System.EventArgs e)
		{
		}
		/// <summary>
		/// The current selection is remembered only when the list has entries, so an empty list
		/// does not overwrite the stored name with blank text.
		/// </summary>
		private void cmRefresh_Click(object sender, System.EventArgs e)
		{
			if (this.cboDataSrc.Items.Count > 0)
			{
				this._OdbcName = this.cboDataSrc.Text;
			}
			FillODBC();
			if (this.cboDataSrc.Items.Count > 0)
			{
				try
				{
					cboDataSrc.Text = this._OdbcName;
				}
				catch
				{
				}
			}
			else
			{
				MessageBox.Show(this.m_oResMgr.GetString("EmptyRefresh"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}
		private void cmTest_Click(object sender, System.EventArgs e)
		{
			TestConnection(true);
		}
		private bool TestConnection(bool visibleMsg)
		{
			// A password with no user name is rejected: the user is warned and the password is
			// cleared before the connection string is built.
			if (this.txtUserName.Text.Trim() == string.Empty && this.txtPwd.Text.Trim().Length > 0)
			{
				MessageBox.Show(this.m_oResMgr.GetString("PwdToEmpty"),this.msgboxtitle,MessageBoxButtons.OK,MessageBoxIcon.Exclamation);
				this.txtPwd.Text=string.Empty;
			}
			string conStr = BuildConnStr(this.cboDataSrc.Text, this.txtUserName.Text, this.txtPwd.Text);
			dbDealer = new DBGeneral(conStr, CnTyp.eCTODBC);
			Cursor = Cursors.WaitCursor;
			
			bool value = dbDealer.checkConnection();
			if (value) 
			{						
				this._connectionState = CscDatabaseConnectionState.CscDatabaseConnectionStateSucceeded;
				if (visibleMsg)
				{
					MessageBox.Show(this.m_oResMgr.GetString("ConnectionS"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
				}
			}
			else
			{
				this._connectionState = CscDatabaseConnectionState.CscDatabaseConnectionStateFailed;
				if (visibleMsg)
				{
					MessageBox.Show(this.m_oResMgr.GetString("ConnectionF"), this.msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Hand);
				}
			}
			Cursor = Cursors.Default;
			return value;
		}
		/// <summary>
		/// The state is copied only on an OK close, so Cancel leaves the CscDatabase untouched.
		/// </summary>
		private void dlgODBCDBConn_FormClosed(object sender, FormClosedEventArgs e)
		{
			if (DialogResult == DialogResult.OK)
			{
				this._cscDatabase.ConnectionState=this._connectionState;
			}
		}
		/// <summary>
		/// Cancels exactly one close attempt, then resets the flag so later closes proceed.
		/// </summary>
		private void dlgDBConn_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			if (this.bCancel) 
			{
				this.bCancel = false;
				e.Cancel = true;
			}
		}
		private void button1_Click(object sender, System.EventArgs e)
		{
			OnHelpCalled();
		}
		/// <summary>
		/// F1 reaches the form even when a child control has focus because KeyPreview is turned on
		/// in InitializeComponent.
		/// </summary>
		private void dlgODBCDBConn_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (e.KeyCode == Keys.F1)
			{
				OnHelpCalled();
			}
		}
		#endregion
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		private void InitializeComponent()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(dlgODBCDBConn));
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            this.pnODBC = new System.Windows.Forms.Panel();
            this.cmRefresh = new Infragistics.Win.Misc.UltraButton();
            this.gbLogin = new Infragistics.Win.Misc.UltraGroupBox();
            this.txtPwd = new System.Windows.Forms.TextBox();
            this.txtUserName = new System.Windows.Forms.TextBox();
            this.lblPwd = new System.Windows.Forms.Label();
            this.lblUserName = new System.Windows.Forms.Label();
            this.cboDataSrc = new System.Windows.Forms.ComboBox();
            this.lblDataSrc = new System.Windows.Forms.Label();
            this.cmTest = new Infragistics.Win.Misc.UltraButton();
            this.btnHelp = new Infragistics.Win.Misc.UltraButton();
            this.OK_Button = new Infragistics.Win.Misc.UltraButton();
            this.Cancel_Button = new Infragistics.Win.Misc.UltraButton();
            this.pnODBC.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbLogin)).BeginInit();
            this.gbLogin.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnODBC
            // 
            this.pnODBC.Controls.Add(this.cmRefresh);
            this.pnODBC.Controls.Add(this.gbLogin);
            this.pnODBC.Controls.Add(this.cboDataSrc);
            this.pnODBC.Controls.Add(this.lblDataSrc);
            resources.ApplyResources(this.pnODBC, "pnODBC");
            this.pnODBC.Name = "pnODBC";
            // 
            // cmRefresh
            // 
            resources.ApplyResources(this.cmRefresh, "cmRefresh");
            this.cmRefresh.Name = "cmRefresh";
            this.cmRefresh.Click += new System.EventHandler(this.cmRefresh_Click);
            // 
            // gbLogin
            // 
            this.gbLogin.Controls.Add(this.txtPwd);
            this.gbLogin.Controls.Add(this.txtUserName);
            this.gbLogin.Controls.Add(this.lblPwd);
            this.gbLogin.Controls.Add(this.lblUserName);
            resources.ApplyResources(this.gbLogin, "gbLogin");
            this.gbLogin.Name = "gbLogin";
            this.gbLogin.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // txtPwd
            // 
            resources.ApplyResources(this.txtPwd, "txtPwd");
            this.txtPwd.Name = "txtPwd";
            // 
            // txtUserName
            // 
            resources.ApplyResources(this.txtUserName, "txtUserName");
            this.txtUserName.Name = "txtUserName";
            // 
            // lblPwd
            // 
            resources.ApplyResources(this.lblPwd, "lblPwd");
            this.lblPwd.BackColor = System.Drawing.Color.Transparent;
            this.lblPwd.Name = "lblPwd";
            // 
            // lblUserName
            // 
            resources.ApplyResources(this.lblUserName, "lblUserName");
            this.lblUserName.BackColor = System.Drawing.Color.Transparent;
            this.lblUserName.Name = "lblUserName";
            // 
            // cboDataSrc
            // 
            this.cboDataSrc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboDataSrc.FormattingEnabled = true;
            resources.ApplyResources(this.cboDataSrc, "cboDataSrc");
            this.cboDataSrc.Name = "cboDataSrc";
            this.cboDataSrc.SelectedIndexChanged += new System.EventHandler(this.cboDataSrc_SelectedIndexChanged);
            // 
            // lblDataSrc
            // 
            resources.ApplyResources(this.lblDataSrc, "lblDataSrc");
            this.lblDataSrc.Name = "lblDataSrc";
            // 
            // cmTest
            // 
            resources.ApplyResources(this.cmTest, "cmTest");
            this.cmTest.Name = "cmTest";
            this.cmTest.Click += new System.EventHandler(this.cmTest_Click);
            // 
            // btnHelp
            // 
            appearance6.Image = resources.GetObject("Appearance6.Image");
            resources.ApplyResources(appearance6, "Appearance6");
            resources.ApplyResources(appearance6.FontData, "Appearance6.FontData");
            appearance6.ForceApplyResources = "|FontData";
            this.btnHelp.Appearance = appearance6;
            resources.ApplyResources(this.btnHelp, "btnHelp");
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Click += new System.EventHandler(this.button1_Click);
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
            this.Cancel_Button.Click += new System.EventHandler(this.Cancel_Button_Click);
            // 
            // dlgODBCDBConn
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.cmTest);
            this.Controls.Add(this.btnHelp);
            this.Controls.Add(this.OK_Button);
            this.Controls.Add(this.Cancel_Button);
            this.Controls.Add(this.pnODBC);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "dlgODBCDBConn";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.dlgDBConn_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.dlgDBConn_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.dlgODBCDBConn_FormClosed);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dlgODBCDBConn_KeyDown);
            this.pnODBC.ResumeLayout(false);
            this.pnODBC.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbLogin)).EndInit();
            this.gbLogin.ResumeLayout(false);
            this.gbLogin.PerformLayout();
            this.ResumeLayout(false);

		}
		/// <summary>
		/// Keeps _OdbcName in step with the list. Because the list is a DropDownList, the value is
		/// always one of the registry names.
		/// </summary>
		private void cboDataSrc_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			_OdbcName = this.cboDataSrc.SelectedItem.ToString();
		}
		public string MsgBoxTitle
		{
			get
			{
				return msgboxtitle;
			}
			set
			{
				msgboxtitle = value;
			}
		}
		/// <summary>
		/// Takes the starting connection state from the database, so closing with OK without
		/// testing writes back that same state.
		/// </summary>
		public CscDatabase CscDatabase 
		{
			set 
			{
				this._cscDatabase = value;
				this._connectionState = _cscDatabase.ConnectionState;
			}
		}

	}
}
