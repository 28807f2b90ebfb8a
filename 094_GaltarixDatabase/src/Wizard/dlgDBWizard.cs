/*
 * Runs a modal wizard that lets the user pick a data source type (SQL Server, ODBC or Oracle), a
 * server with credentials, a database, and a table or view, and hands the result back as a
 * connection string. ShowWizard seeds the fields from the caller's values and opens the dialog.
 * Next calls GetDataFromWizzStep to read and check the current page, then moves the step and calls
 * SetFormByWizzStep to fill the next page from the same fields. ODBC and Oracle skip the database
 * page in both directions. On OK, ShowWizard builds the final connection string from the fields
 * the steps have filled.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlClient;
using System.Resources;
using System.Text;

using Galtarix.Database.Wizard;
using OracleConnection = Oracle.DataAccess.Client.OracleConnection;

namespace Galtarix.Database.Wizard
{
	/// <summary>
	/// Summary description for dlgDBWizard.
	/// </summary>
	public class dlgDBWizard : System.Windows.Forms.Form
	{
		#region Private Variables

		private int intDataSourceType = -1;   // --- -1: None, 0: SQL Server, 1: ODBC, 2: Oracle
		/// <summary>
		/// Holds the type passed into ShowWizard. The data-source step compares the newly chosen
		/// type against it to decide whether to restore or clear the server, user and password.
		/// </summary>
		private int intBackupDataSourceType = -1;

		private string SqlServerName = "";
		private string UserName = "";
		private string Password = "";

		/// <summary>
		/// Server, user and password parsed from the caller's connection string, kept so they come
		/// back if the user switches to another type and then back to the original one.
		/// </summary>
		private string BackupSqlServerName = "";
		private string BackupUserName = "";
		private string BackupPassword = "";

		/// <summary>
		/// Stays -1 until ParseConnStr or the SQL Server page sets it; the server page then shows 1
		/// in its place.
		/// </summary>
		private int AuthenticationType = -1;
		private string CatalogName = "";
		private string TableViewName = "";
		/// <summary>
		/// Working string built during the steps and handed to the table page; ShowWizard builds
		/// the returned string separately from the fields.
		/// </summary>
		private string ConnectionString = "";

		//i#94250 msgbox title should be settable
		private string msgboxtitle = "";
        /// <summary>
        /// Supplies the localized texts of every message box shown by the steps.
        /// </summary>
        private ResourceManager m_oResMgr = new ResourceManager("Galtarix.Database.Wizard.dlgDBWizard_lng", typeof(dlgDBWizard).Module.Assembly);
		#endregion

		#region Wizzard Steps
		/// <summary>
		/// Next and Back move through the steps with ++ and --, so the declaration order is the
		/// page order and must not be rearranged.
		/// </summary>
		private enum WizzardSteps
		{
			WelcomeTo,
			SelectDataSourceType,
			SelectServer,
			SelectDatabase,
			SelectTable,
			Finish,
		}
		#endregion WizzardStep

		#region Private Members
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Panel panel1;
		private Infragistics.Win.Misc.UltraButton btnCancel;
		private Infragistics.Win.Misc.UltraButton btnFinish;
		private Infragistics.Win.Misc.UltraButton btnNext;
		private Infragistics.Win.Misc.UltraButton btnBack;
		private Galtarix.Database.Wizard.ctlDBDataSourceType wizzSelectDataSourceType;
		private Galtarix.Database.Wizard.ctlDBSelectServer wizzSelectServer;
		private Galtarix.Database.Wizard.ctlDBSelectDatabase wizzSelectDatabase;
		private Galtarix.Database.Wizard.ctlDBSelectTable wizzSelectTable;
		private Galtarix.Database.Wizard.ctlDBWelcome wizzDBWelcome;
		private Galtarix.Database.Wizard.ctlDBFinish wizzFinish;

		private Galtarix.Database.Wizard.ctlDBSelectODBC wizzSelectODBC;

		/// <summary>
		/// this/wizard step to work on
		/// </summary>
		private WizzardSteps wizzardStep;

		/// <summary>
		/// Replaced when the user leaves the data-source step, so that BuildConnStr always builds
		/// for the currently chosen type.
		/// </summary>
		private DBGeneral sqlHelper;

		private ctlDBSelectOracle wizzSelectOracle;

		#endregion


		/// <summary>
		/// With this constructor nothing subscribes to HelpCaled, so F1 and the help button do
		/// nothing.
		/// </summary>
		public dlgDBWizard()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}
        public dlgDBWizard(HelpCalledEeventHandler HelpEvent)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			// The only place a handler is added to the private HelpCaled event.
			this.HelpCaled+=HelpEvent;
		}


		#region Events
		#region Form Events

        /// <summary>
        /// Every showing starts on the welcome page, whatever step the wizard was on before.
        /// </summary>
        private void dlgDBWizzard_Load(object sender, System.EventArgs e)
		{
			wizzardStep = WizzardSteps.WelcomeTo;
			SetFormByWizzStep(wizzardStep);
			btnNext.Focus();
		}

		/// <summary>
		/// Each time the form is activated on the welcome page, focus moves back to Next, so Enter
		/// or Space advances.
		/// </summary>
		private void dlgDBWizard_Activated(object sender, System.EventArgs e)
		{
			if (wizzardStep == WizzardSteps.WelcomeTo)
			{
				btnNext.Focus();
			}
		}

		#endregion Form Events

		#region Button Events

		/// <summary>
		/// Back is disabled on the welcome page, so the step never goes below WelcomeTo. For ODBC
		/// or Oracle, going back from SelectTable reaches SelectDatabase and is decremented once
		/// more, landing on SelectServer.
		/// </summary>
		private void btnBack_Click(object sender, System.EventArgs e)
		{
			wizzardStep--;
			if (intDataSourceType == (int)CnTyp.ODBC
				|| intDataSourceType == (int)CnTyp.Oracle)
			{
				if (wizzardStep == WizzardSteps.SelectDatabase)
				{
					wizzardStep--;
				}
			}
			SetFormByWizzStep(wizzardStep);
		}

		/// <summary>
		/// Advances only when the current page passes its checks; otherwise GetDataFromWizzStep has
		/// already shown a message and the page stays.
		/// </summary>
		private void btnNext_Click(object sender, System.EventArgs e)
		{
			if (GetDataFromWizzStep(wizzardStep))
			{
				if (wizzardStep == WizzardSteps.SelectDataSourceType)
				{
					// Rebuilt with an empty connection string because the type may just have
					// changed, and later BuildConnStr calls must use the new type.
					sqlHelper = new DBGeneral("", (CnTyp)intDataSourceType);
				}
				// For Oracle, SelectServer plus one gives SelectDatabase, which the check below
				// raises again to SelectTable.
				wizzardStep++;
				if (intDataSourceType == (int)CnTyp.ODBC
					|| intDataSourceType == (int)CnTyp.Oracle)
				{
					if (wizzardStep == WizzardSteps.SelectDatabase)
					{
						wizzardStep++;
					}
				}
				SetFormByWizzStep(wizzardStep);
			}
		}

		/// <summary>
		/// Closing with OK comes from the DialogResult set on btnFinish in InitializeComponent, not
		/// from this handler.
		/// </summary>
		private void btnFinish_Click(object sender, System.EventArgs e)
		{
		}

		/// <summary>
		/// Closing with Cancel comes from btnCancel's DialogResult and the form's CancelButton, not
		/// from this handler.
		/// </summary>
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
		}
		#endregion Button Events

		/// <summary>
		/// Any result other than OK, including closing the window, returns Cancel and leaves the
		/// ref arguments untouched. On OK all three are overwritten.
		/// </summary>
		public DialogResult ShowWizard(IWin32Window owner, ref int dbtype, ref string connectionstring, ref string tblname)
		{
			intDataSourceType = dbtype;
            intBackupDataSourceType = intDataSourceType;
            TableViewName = tblname;

			// This helper exists only to parse the incoming string; it is replaced once the user
			// confirms a data source type.
			sqlHelper = new DBGeneral(connectionstring, tblname, (CnTyp)dbtype);
			// Fills server, catalog, authentication type, user and password from the caller's
			// string, which then serve as the values each page shows first.
			sqlHelper.ParseConnStr(connectionstring, ref SqlServerName, ref CatalogName, ref AuthenticationType, ref UserName, ref Password);

			BackupSqlServerName = SqlServerName;
			BackupUserName = UserName;
			BackupPassword = Password;

			if (ShowDialog(owner) == DialogResult.OK)
			{
				dbtype = intDataSourceType;
				// Built from the unmasked password, unlike the summary on the finish page.
				connectionstring = sqlHelper.BuildConnStr(SqlServerName, CatalogName, UserName, Password);
				tblname = TableViewName;
				return DialogResult.OK;
			}
			else
			{
				return DialogResult.Cancel;
			}
		}
		#endregion Events

		/// <summary>
		/// this puts all data received from the dialog to the class
		/// </summary>
		private bool GetDataFromWizzStep(WizzardSteps wizzStep)
		{
			// Starts false, so a step or data source type that no branch handles blocks Next. The
			// Finish step is one such case; Next is disabled there anyway.
			bool rVal = false;
			switch (wizzStep)
			{
				case WizzardSteps.WelcomeTo:
					rVal = true;
					break;

				case WizzardSteps.SelectDataSourceType:
					// Runs only when the choice differs from the stored type, so confirming the
					// same type again keeps whatever the user typed on later pages.
					if (intDataSourceType != wizzSelectDataSourceType.DataSourceType)
					{ // --- The new Data source is other than the last one
						intDataSourceType = wizzSelectDataSourceType.DataSourceType;
						// Example: called with SQL Server; the user picks ODBC, and the server,
						// user and password are cleared. The user goes back and picks SQL Server
						// again, and the parsed values return.
						if (intDataSourceType.Equals(intBackupDataSourceType))
						{
							SqlServerName = BackupSqlServerName;
							UserName = BackupUserName;
							Password = BackupPassword;
						}
						else
						{
							SqlServerName = "";
							UserName = "";
							Password = "";
						}
					}
					if (intDataSourceType != -1)
					{
                        // The Oracle choice is refused when the provider check fails, so the
                        // wizard never reaches the Oracle server page in that case.
                        if (intDataSourceType == (int)CnTyp.Oracle && !Oracle.checkOracleProviderComponent())
						{
							//i#94250
                            MessageBox.Show(String.Format(
                                m_oResMgr.GetString("OracleProviderIsNotInstalled")
                                , Environment.NewLine)
                                , msgboxtitle
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation
                            );
							rVal = false;
						}
						else
						{
							rVal = true;
						}
					}
					else
					{
						//i#94250
                        MessageBox.Show(m_oResMgr.GetString("NoDataSourceTypeSelected")
										, msgboxtitle
										, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					}
					break;

				case WizzardSteps.SelectServer:
					// Each branch copies the page's values into the fields before checking the
					// connection, so after a failure the page shown on return keeps what the user
					// typed.
					if (intDataSourceType == (int)CnTyp.MSSQLServer)
					{
						SqlServerName = wizzSelectServer.SqlServerName; // --- The Name of the SQLServer
						AuthenticationType = wizzSelectServer.AuthenticationType;
						UserName = wizzSelectServer.UserName;
						Password = wizzSelectServer.Password;
						if (wizzSelectServer.IsConnectionValid)
						{
							rVal = true;
						}
						//i#94250
                        else MessageBox.Show(m_oResMgr.GetString("SQLServerConnectionFailed")
							        , msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
					}
					else if (intDataSourceType == (int)CnTyp.ODBC)
					{
						SqlServerName = wizzSelectODBC.SqlServerName;
						UserName = wizzSelectODBC.UserName;
						Password = wizzSelectODBC.Password;
						// Built without a catalog because ODBC skips the database page; this is
						// the string the table page receives.
						ConnectionString = sqlHelper.BuildConnStr(SqlServerName, "", UserName, Password);
						if (wizzSelectODBC.IsConnectionValid)
						{
							rVal = true;
						}
						//i#94250
                        else MessageBox.Show(m_oResMgr.GetString("ODBCServerConnectionFailed")
							        , msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
					}
					else if (intDataSourceType == (int)CnTyp.Oracle)
					{
						SqlServerName = wizzSelectOracle.ServerName;
						UserName = wizzSelectOracle.UserName;
						Password = wizzSelectOracle.Password;
						// As for ODBC, the database page is skipped, so the table page gets a
						// string without a catalog.
						ConnectionString = sqlHelper.BuildConnStr(SqlServerName, "", UserName, Password);
						if (wizzSelectOracle.IsConnectionValid)
						{
							rVal = true;
						}
						else
						{
							//i#94250
                            MessageBox.Show(m_oResMgr.GetString("ORACLEServerConnectionFailed")
									, msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
							rVal = false;
						}
					}
					break;

				case WizzardSteps.SelectDatabase:
					CatalogName = wizzSelectDatabase.CatalogName; // --- The Name of the Catalog to access
					// Built before the empty check, so the table page gets a string that includes
					// the chosen catalog.
					ConnectionString = sqlHelper.BuildConnStr(SqlServerName, CatalogName, UserName, Password);
					// An empty catalog blocks Next with a message. A null from the page would not
					// equal String.Empty and would pass.
					if (CatalogName != String.Empty)
					{
						rVal = true;
					}
					else
					{
						//i#94250
                        MessageBox.Show(m_oResMgr.GetString("DatabaseNotSelected")
							        , msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					}
					break;

				case WizzardSteps.SelectTable:
					TableViewName = wizzSelectTable.TableViewName;
					// An empty name shows a message and keeps the wizard on the table page.
					if (TableViewName != String.Empty)
					{
						rVal = true;
					}
					else
					{
						//i#94250
                        MessageBox.Show(m_oResMgr.GetString("TableNotSelected")
							        , msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					}
					break;

				case WizzardSteps.Finish:
					break;
			}
			return rVal;
		}

		/// <summary>
		/// this sets the steps layout by step to show
		/// </summary>
		private void SetFormByWizzStep(WizzardSteps wizzStep)
		{
			// Each case shows one page and pushes the stored fields into it, so moving back or
			// forward shows the values last entered. AcceptButton points at Next on every page but
			// the last, so Enter advances.
			switch (wizzStep)
			{
				case WizzardSteps.WelcomeTo:
					showWelcomeScreen();
					this.AcceptButton = btnNext;
					btnNext.Focus();
					break;

				case WizzardSteps.SelectDataSourceType:
					showSelectDataSourceType();
					this.AcceptButton = btnNext;
					// Preselects the stored type; it is -1 when the caller passed no type, and the
					// page then has nothing selected.
					wizzSelectDataSourceType.DataSourceType = intDataSourceType;
					break;

				case WizzardSteps.SelectServer:
					this.AcceptButton = btnNext;
					if (intDataSourceType == (int)CnTyp.MSSQLServer)
					{
						showSelectServer();
						// The page receives the Next button and the message-box title before its
						// fields are set.
						wizzSelectServer.InitMe(ref btnNext, msgboxtitle);
						wizzSelectServer.SqlServerName = SqlServerName;
						// The stored AuthenticationType is -1 when none was parsed or chosen. A
						// value of 1 is used then, and the stored AuthenticationType otherwise.
						if (AuthenticationType == -1)
						{
							wizzSelectServer.AuthenticationType = 1;
						}
						else
						{
							wizzSelectServer.AuthenticationType = AuthenticationType;
						}
						wizzSelectServer.UserName = UserName;
						wizzSelectServer.Password = Password;
					}
					else if (intDataSourceType == (int)CnTyp.ODBC)
					{
						showSelectODBC();
						wizzSelectODBC.InitMe(ref btnNext, msgboxtitle);
						wizzSelectODBC.SqlServerName = SqlServerName;
						wizzSelectODBC.UserName = UserName;
						wizzSelectODBC.Password = Password;
					}
					else if (intDataSourceType == (int)CnTyp.Oracle)
					{
						showSelectOracle();
						wizzSelectOracle.InitMe(ref btnNext, msgboxtitle);
						wizzSelectOracle.ServerName = SqlServerName;
						wizzSelectOracle.UserName = UserName;
						wizzSelectOracle.Password = Password;
					}
					break;

				case WizzardSteps.SelectDatabase:
					showSelectDatabase();
					this.AcceptButton = btnNext;
					// The database page gets the server, credentials and type it needs to list
					// catalogs, then the stored catalog to preselect.
					wizzSelectDatabase.InitMe(SqlServerName, UserName, Password, intDataSourceType);
					wizzSelectDatabase.CatalogName = CatalogName;
					break;

				case WizzardSteps.SelectTable:
					showSelectTable();
					this.AcceptButton = btnNext;
					// Gets the working ConnectionString from the last step that built it: the
					// database step for SQL Server, the server step for ODBC and Oracle.
					wizzSelectTable.InitMe(ConnectionString, intDataSourceType);
					wizzSelectTable.TableViewName = TableViewName;
					break;

				case WizzardSteps.Finish:
					showFinishScreen();
					this.AcceptButton = btnFinish;
					btnFinish.Focus();
					// The type goes to the page as its number in text, and the password is
					// replaced by as many '*' characters, so "abc" shows as "***".
					wizzFinish.InitMe(intDataSourceType.ToString(),
						sqlHelper.BuildConnStr(SqlServerName, CatalogName, UserName, new string('*', Password.Length)),
						TableViewName);
					break;
			}
		}

		#region Pagenavigation

		/// <summary>
		/// Every show method makes its page visible and docked to Fill, then hides and undocks each
		/// other page, so one page fills the area at a time.
		/// </summary>
		private void showWelcomeScreen()
		{
			// --- hide other wizzard Pages
			showWelcomeScreen(true);
			setNavigationFor_WelcomeScreen();
			showSelectDataSourceType(false);
			showSelectServer(false);
			showSelectODBC(false);
			showSelectOracle(false);
			showSelectDatabase(false);
			showSelectTable(false);
			showFinishScreen(false);
		}

		/// <summary>
		/// Shared pattern for all pages: visible means docked to Fill, hidden means docked to None.
		/// </summary>
		private void showWelcomeScreen(bool visible)
		{
			//--- just show/hide welcome screen 
			wizzDBWelcome.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzDBWelcome.Dock = DockStyle.Fill;
			}
			else
			{
				wizzDBWelcome.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_WelcomeScreen()
		{
			// Back is disabled only here, which keeps btnBack_Click from moving before the first
			// step.
			btnBack.Enabled = false;
			btnNext.Enabled = true;
			btnFinish.Enabled = false;
			btnCancel.Enabled = true;
		}

		private void showSelectDataSourceType()
		{
			// --- hide other wizzard Pages
			showSelectDataSourceType(true);
			setNavigationFor_SelectDataSourceType();
			showWelcomeScreen(false);
			showSelectServer(false);
			showSelectODBC(false);
			showSelectOracle(false);
			showSelectDatabase(false);
			showSelectTable(false);
			showFinishScreen(false);
		}

		private void showSelectDataSourceType(bool visible)
		{
			//--- just show/hide data source type screen 
			wizzSelectDataSourceType.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzSelectDataSourceType.Dock = DockStyle.Fill;
			}
			else
			{
				wizzSelectDataSourceType.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_SelectDataSourceType()
		{
			btnBack.Enabled = true;
			btnNext.Enabled = true;
			btnFinish.Enabled = false;
			btnCancel.Enabled = true;
		}

		private void showSelectServer()
		{
			// --- hide other wizzard Pages
			showSelectServer(true);
			setNavigationFor_showSelectServer();
			showWelcomeScreen(false);
			showSelectDataSourceType(false);
			showSelectODBC(false);
			showSelectOracle(false);
			showSelectDatabase(false);
			showSelectTable(false);
			showFinishScreen(false);
		}

		private void showSelectServer(bool visible)
		{
			//--- just show/hide select server screen 
			wizzSelectServer.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzSelectServer.Dock = DockStyle.Fill;
			}
			else
			{
				wizzSelectServer.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_showSelectServer()
		{
			btnBack.Enabled = true;
			btnNext.Enabled = true;
			btnFinish.Enabled = false;
			btnCancel.Enabled = true;
		}

		private void showSelectODBC()
		{
			// --- hide other wizzard Pages
			showSelectODBC(true);
			// The ODBC page uses the server page's button states, which have the same values.
			setNavigationFor_showSelectServer();
			showWelcomeScreen(false);
			showSelectDataSourceType(false);
			showSelectServer(false);
			showSelectDatabase(false);
			showSelectOracle(false);
			showSelectTable(false);
			showFinishScreen(false);
		}

		private void showSelectODBC(bool visible)
		{
			//--- just show/hide select ODBC screen 
			wizzSelectODBC.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzSelectODBC.Dock = DockStyle.Fill;
			}
			else
			{
				wizzSelectODBC.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_showSelectODBC()
		{
			btnBack.Enabled = true;
			btnNext.Enabled = true;
			btnFinish.Enabled = false;
			btnCancel.Enabled = true;
		}

		private void showSelectOracle()
		{
			// --- hide other wizzard Pages
			showSelectOracle(true);
			// The two calls set the same button states.
			setNavigationFor_showSelectServer();
			setNavigationFor_showSelectOracle();
			showWelcomeScreen(false);
			showSelectDataSourceType(false);
			showSelectServer(false);
			showSelectODBC(false);
			showSelectDatabase(false);
			showSelectTable(false);
			showFinishScreen(false);
		}

		private void showSelectOracle(bool visible)
		{
			//--- just show/hide select Oracle screen 
			wizzSelectOracle.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzSelectOracle.Dock = DockStyle.Fill;
			}
			else
			{
				wizzSelectOracle.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_showSelectOracle()
		{
			btnBack.Enabled = true;
			btnNext.Enabled = true;
			btnFinish.Enabled = false;
			btnCancel.Enabled = true;
		}

		private void showSelectDatabase()
		{
			// --- hide other wizzard Pages
			showSelectDatabase(true);
			setNavigationFor_showSelectDatabase();
			showWelcomeScreen(false);
			showSelectDataSourceType(false);
			showSelectServer(false);
			showSelectODBC(false);
			showSelectOracle(false);
			showSelectTable(false);
			showFinishScreen(false);
		}

		private void showSelectDatabase(bool visible)
		{
			//--- just show/hide select database screen 
			wizzSelectDatabase.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzSelectDatabase.Dock = DockStyle.Fill;
			}
			else
			{
				wizzSelectDatabase.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_showSelectDatabase()
		{
			btnBack.Enabled = true;
			btnNext.Enabled = true;
			btnFinish.Enabled = false;
			btnCancel.Enabled = true;
		}

		private void showSelectTable()
		{
			// --- hide other wizzard Pages
			showSelectTable(true);
			setNavigationFor_showSelectTable();
			showWelcomeScreen(false);
			showSelectDataSourceType(false);
			showSelectServer(false);
			showSelectODBC(false);
			showSelectOracle(false);
			showSelectDatabase(false);
			showFinishScreen(false);
		}

		private void showSelectTable(bool visible)
		{
			//--- just show/hide select table screen 
			wizzSelectTable.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzSelectTable.Dock = DockStyle.Fill;
			}
			else
			{
				wizzSelectTable.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_showSelectTable()
		{
			btnBack.Enabled = true;
			btnNext.Enabled = true;
			btnFinish.Enabled = false;
			btnCancel.Enabled = true;
		}

		private void showFinishScreen()
		{
			showFinishScreen(true);
			setNavigationFor_FinishScreen();
			showWelcomeScreen(false);
			showSelectDataSourceType(false);
			showSelectServer(false);
			showSelectODBC(false);
			showSelectOracle(false);
			showSelectDatabase(false);
			showSelectTable(false);
		}

		private void showFinishScreen(bool visible)
		{
			//--- just show/hide finish screen 
			wizzFinish.Visible = visible;

			//--- make it dock or undock
			if (visible)
			{
				wizzFinish.Dock = DockStyle.Fill;
			}
			else
			{
				wizzFinish.Dock = DockStyle.None;
			}
		}

		private void setNavigationFor_FinishScreen()
		{
			// Next is disabled only here, so btnNext_Click never moves past Finish.
			btnBack.Enabled = true;
			btnNext.Enabled = false;
			btnFinish.Enabled = true;
			btnCancel.Enabled = true;
		}
		#endregion Pagenavigation

		#region Help
		/// <summary>
		/// send the help event
		/// </summary>
		protected virtual void OnHelpCalled()
		{
			// Does nothing unless a handler was supplied through the second constructor.
			if (HelpCaled != null)
			{
				int iVal = 0;

				// --- obtain context ID depending on screen
				switch (wizzardStep)
				{
					case WizzardSteps.WelcomeTo:        // -- welcome screen
						iVal = wizzDBWelcome.ContextID;
						break;

					case WizzardSteps.SelectDataSourceType: // -- data source type screen
						iVal = wizzSelectDataSourceType.ContextID;
						break;

					// Any type other than SQL Server or ODBC uses the Oracle page's context ID.
					case WizzardSteps.SelectServer:     // -- select server
						if (intDataSourceType == (int)CnTyp.MSSQLServer)
						{
							iVal = wizzSelectServer.ContextID;
						}
						else if (intDataSourceType == (int)CnTyp.ODBC)
						{
							iVal = wizzSelectODBC.ContextID;
						}
						else
						{
							iVal = wizzSelectOracle.ContextID;
						}
						break;

					case WizzardSteps.SelectDatabase:   // -- select database
						iVal = wizzSelectDatabase.ContextID;
						break;

					case WizzardSteps.SelectTable:		// -- select table or view
						iVal = wizzSelectTable.ContextID;
						break;

					case WizzardSteps.Finish:			// -- finish screen
						iVal = wizzFinish.ContextID;
						break;

					default:
						// Reached only for a step value outside the enum; it falls back to the
						// welcome page's context.
						iVal = wizzDBWelcome.ContextID;		// -- show welcome screen context
						break;

				}
				HelpCaled(this, new HelpCalledEventArgs(iVal));
			}
		}
		private void button1_Click(object sender, System.EventArgs e)
		{
			OnHelpCalled();
		}

		private void dlgDBWizard_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			// KeyPreview is set in InitializeComponent, so F1 reaches this handler even when a
			// control on a page has focus.
			if (e.KeyCode == Keys.F1)
			{
				OnHelpCalled();
			}
		}

		private void btnHelp_Click(object sender, System.EventArgs e)
		{
			OnHelpCalled();
		}
		#endregion Help

		/// <summary>
		/// Caption for the wizard's own message boxes and passed to the server pages through
		/// InitMe. Set it before ShowWizard so every box uses it.
		/// </summary>
		public string MsgBoxTitle
		{
			get { return msgboxtitle; }
			set { msgboxtitle = value; }
		}

		#region Dispose()
		/// <summary>
		/// Disposes the designer's component container when called with disposing true; the base
		/// form then disposes its child controls.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		#endregion
		#region Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// </summary>
		private void InitializeComponent()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(dlgDBWizard));
            this.panel1 = new System.Windows.Forms.Panel();
            this.btnHelp = new Infragistics.Win.Misc.UltraButton();
            this.btnBack = new Infragistics.Win.Misc.UltraButton();
            this.btnCancel = new Infragistics.Win.Misc.UltraButton();
            this.btnNext = new Infragistics.Win.Misc.UltraButton();
            this.btnFinish = new Infragistics.Win.Misc.UltraButton();
            this.wizzSelectOracle = new Galtarix.Database.Wizard.ctlDBSelectOracle();
            this.wizzSelectODBC = new Galtarix.Database.Wizard.ctlDBSelectODBC();
            this.wizzDBWelcome = new Galtarix.Database.Wizard.ctlDBWelcome();
            this.wizzSelectTable = new Galtarix.Database.Wizard.ctlDBSelectTable();
            this.wizzSelectDatabase = new Galtarix.Database.Wizard.ctlDBSelectDatabase();
            this.wizzSelectServer = new Galtarix.Database.Wizard.ctlDBSelectServer();
            this.wizzSelectDataSourceType = new Galtarix.Database.Wizard.ctlDBDataSourceType();
            this.wizzFinish = new Galtarix.Database.Wizard.ctlDBFinish();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.SystemColors.ControlLight;
            this.panel1.Controls.Add(this.btnHelp);
            this.panel1.Controls.Add(this.btnBack);
            this.panel1.Controls.Add(this.btnCancel);
            this.panel1.Controls.Add(this.btnNext);
            this.panel1.Controls.Add(this.btnFinish);
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            // 
            // btnHelp
            // 
            resources.ApplyResources(this.btnHelp, "btnHelp");
            this.btnHelp.Appearance.Image = global::Galtarix.Database.Properties.Resources.Help_16_256;
            this.btnHelp.Name = "btnHelp";
            this.btnHelp.Click += new System.EventHandler(this.btnHelp_Click);
            // 
            // btnBack
            // 
            resources.ApplyResources(this.btnBack, "btnBack");
            this.btnBack.Name = "btnBack";
            this.btnBack.Click += new System.EventHandler(this.btnBack_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnNext
            // 
            resources.ApplyResources(this.btnNext, "btnNext");
            this.btnNext.Name = "btnNext";
            this.btnNext.Click += new System.EventHandler(this.btnNext_Click);
            // 
            // btnFinish
            // 
            this.btnFinish.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnFinish, "btnFinish");
            this.btnFinish.Name = "btnFinish";
            this.btnFinish.Click += new System.EventHandler(this.btnFinish_Click);
            // 
            // wizzSelectOracle
            // 
            resources.ApplyResources(this.wizzSelectOracle, "wizzSelectOracle");
            this.wizzSelectOracle.Name = "wizzSelectOracle";
            this.wizzSelectOracle.Password = "";
            this.wizzSelectOracle.ServerName = "";
            this.wizzSelectOracle.UserName = "";
            // 
            // wizzSelectODBC
            // 
            resources.ApplyResources(this.wizzSelectODBC, "wizzSelectODBC");
            this.wizzSelectODBC.Name = "wizzSelectODBC";
            this.wizzSelectODBC.Password = "";
            this.wizzSelectODBC.SqlServerName = "";
            this.wizzSelectODBC.UserName = "";
            // 
            // wizzDBWelcome
            // 
            resources.ApplyResources(this.wizzDBWelcome, "wizzDBWelcome");
            this.wizzDBWelcome.Name = "wizzDBWelcome";
            // 
            // wizzSelectTable
            // 
            resources.ApplyResources(this.wizzSelectTable, "wizzSelectTable");
            this.wizzSelectTable.Name = "wizzSelectTable";
            this.wizzSelectTable.TableViewName = "";
            // 
            // wizzSelectDatabase
            // 
            this.wizzSelectDatabase.CatalogName = "";
            resources.ApplyResources(this.wizzSelectDatabase, "wizzSelectDatabase");
            this.wizzSelectDatabase.Name = "wizzSelectDatabase";
            // 
            // wizzSelectServer
            // 
            this.wizzSelectServer.AuthenticationType = -1;
            resources.ApplyResources(this.wizzSelectServer, "wizzSelectServer");
            this.wizzSelectServer.Name = "wizzSelectServer";
            this.wizzSelectServer.Password = "";
            this.wizzSelectServer.SqlServerName = "";
            this.wizzSelectServer.UserName = "";
            // 
            // wizzSelectDataSourceType
            // 
            this.wizzSelectDataSourceType.DataSourceType = -1;
            resources.ApplyResources(this.wizzSelectDataSourceType, "wizzSelectDataSourceType");
            this.wizzSelectDataSourceType.Name = "wizzSelectDataSourceType";
            // 
            // wizzFinish
            // 
            resources.ApplyResources(this.wizzFinish, "wizzFinish");
            this.wizzFinish.Name = "wizzFinish";
            // 
            // dlgDBWizard
            // 
            this.AcceptButton = this.btnFinish;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.Controls.Add(this.wizzSelectODBC);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.wizzDBWelcome);
            this.Controls.Add(this.wizzSelectTable);
            this.Controls.Add(this.wizzSelectDatabase);
            this.Controls.Add(this.wizzSelectServer);
            this.Controls.Add(this.wizzSelectDataSourceType);
            this.Controls.Add(this.wizzFinish);
            this.Controls.Add(this.wizzSelectOracle);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "dlgDBWizard";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.dlgDBWizzard_Load);
            this.Activated += new System.EventHandler(this.dlgDBWizard_Activated);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dlgDBWizard_KeyDown);
            this.panel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }
		#endregion

		#	region Help Events
        /// <summary>
        /// event handler for helpCalled
        /// </summary>
        private event HelpCalledEeventHandler HelpCaled = null;

		/// <summary>
		/// Wired to btnHelp_Click in InitializeComponent and shown in the button panel beside the
		/// navigation buttons.
		/// </summary>
		internal Infragistics.Win.Misc.UltraButton btnHelp;
		#endregion
    }
}
