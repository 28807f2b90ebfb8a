/*
 * Fills a sorted, single-selection list with the data source names the ODBC helper returns, takes
 * a user name and password, and checks a connection built from the chosen source and that login.
 * InitMe is meant to run first: it stores the title the Test button's message boxes use and may
 * disable the Next button passed to it. The Test button and IsConnectionValid share
 * checkConnection, which creates a fresh ODBC helper on every call.
 */
namespace Galtarix.Database.Wizard
{
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Resources;
    using System.Windows.Forms;
    using Infragistics.Win.Misc;

    /// <summary>
    /// Wizard page that lists the ODBC data sources (DSNs) and collects a login, which it can test.
    /// </summary>
    public class ctlDBSelectODBC : System.Windows.Forms.UserControl
    {
        private const int nCONTEXTID = 3219;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Label labelHeaderText;
        private System.Windows.Forms.PictureBox pictureHeaderImage;
        internal Label lbPwd;
        internal Label lbUser;
        internal UltraGroupBox groupDataSourceList;
        private Infragistics.Win.UltraWinListView.UltraListView listDataSourceList;
        internal UltraGroupBox groupLogin;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtPasswd;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtName;
        private Infragistics.Win.Misc.UltraButton btnTest;
        private Label labeltestResult;

        /// <summary>
        /// Reads the ConnectionOK and ConnectionNOK texts from dlgDBWizard_lng in the assembly of
        /// dlgDBWizard.
        /// </summary>
        private ResourceManager m_oResMgr = new ResourceManager("Galtarix.Database.Wizard.dlgDBWizard_lng", typeof(dlgDBWizard).Module.Assembly);
        /// <summary>
        /// Title for the Test button's message boxes. It stays empty until InitMe sets it.
        /// </summary>
        private string msgboxtitle = "";

        public ctlDBSelectODBC()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Lists the machine's and the user's data sources; with none, Next is disabled.
        /// </summary>
        public void InitMe(ref UltraButton nextBtn, string msgboxTitle)
        {
            ODBC odbcUtil = new ODBC();
            msgboxtitle = msgboxTitle;
            labeltestResult.Visible = false;

            DataTable dsnTable = odbcUtil.GetServerList();

            listDataSourceList.Items.Clear();
            foreach (DataRow dsnRow in dsnTable.Rows)
            {
                // The first column of each row is taken as the name. It is used as both key and
                // text, so SqlServerName can return it and find items by it.
                string dsn = dsnRow[0].ToString();
                listDataSourceList.Items.Add(dsn, dsn);
            }

            // The button is only ever disabled here. A later InitMe that finds sources does not
            // enable it again.
            if (listDataSourceList.Items.Count == 0)
            {
                nextBtn.Enabled = false;
            }
        }

        public int ContextID
        {
            get { return nCONTEXTID; }
        }

        /// <summary>
        /// The name of the selected data source, empty when none is selected.
        /// </summary>
        public string SqlServerName
        {
            get
            {
                try
                {
                    // With nothing selected, indexing SelectedItems throws and the catch returns
                    // empty, which checkConnection treats as no source.
                    return listDataSourceList.SelectedItems[0].Key;
                }
                catch
                {
                    return string.Empty;
                }
            }
            set
            {
                // The selection is cleared first, so a name that is not in the list leaves nothing
                // selected: the first item becomes active, but SqlServerName still returns empty.
                listDataSourceList.SelectedItems.Clear();
                try
                {
                    listDataSourceList.SelectedItems.Add(listDataSourceList.Items[value]);
                    //For keyboard to work item has to be activated
                    listDataSourceList.Items[value].Activate();
                    listDataSourceList.ActiveItem.BringIntoView();
                    listDataSourceList.Focus();
                }
                catch
                {
                    //If the data source is not found activate the first one
                    if (listDataSourceList.Items.Count > 0)
                    {
                        listDataSourceList.Items[0].Activate();
                    }
                    listDataSourceList.Focus();
                }
            }
        }

        public string UserName
        {
            get { return txtName.Text; }
            set { txtName.Text = value; }
        }

        public string Password
        {
            get { return txtPasswd.Text; }
            set { txtPasswd.Text = value; }
        }

        /// <summary>
        /// Each read builds a connection string and tests it. Nothing is cached.
        /// </summary>
        public bool IsConnectionValid
        {
            get { return checkConnection(); }
        }

        private void btnTest_Click(object sender, EventArgs e)
        {
            // A failed check shows ConnectionNOK with an error icon, whether it comes from no
            // selection, a refused login or any exception.
            if (checkConnection())
            {
                MessageBox.Show(m_oResMgr.GetString("ConnectionOK"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else
            {
                MessageBox.Show(m_oResMgr.GetString("ConnectionNOK"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private bool checkConnection()
        {
            ODBC util = new ODBC();
            try
            {
                // No data source selected gives false without contacting anything.
                if (SqlServerName == string.Empty)
                {
                    return false;
                }
                // Built from the data source name, an empty second argument and the login as
                // typed. An empty user name or password is passed on unchanged.
                string cnStr = util.BuildConnStr(SqlServerName, "", UserName, Password);
                util = new ODBC(cnStr);
                return util.checkConnection();
            }
            catch
            {
                // Any exception from building or testing the connection is reported as false and
                // not rethrown.
                return false;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Besides taking layout and texts from resources, this wires the Test button's Click,
        /// masks the password box with '*' and keeps the list's selection visible when it loses
        /// focus.
        /// </summary>
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ctlDBSelectODBC));
            this.panelHeader = new Panel();
            this.labelHeaderText = new Label();
            this.pictureHeaderImage = new PictureBox();
            this.lbPwd = new Label();
            this.lbUser = new Label();
            this.groupDataSourceList = new Infragistics.Win.Misc.UltraGroupBox();
            this.listDataSourceList = new Infragistics.Win.UltraWinListView.UltraListView();
            this.groupLogin = new Infragistics.Win.Misc.UltraGroupBox();
            this.labeltestResult = new Label();
            this.btnTest = new Infragistics.Win.Misc.UltraButton();
            this.txtPasswd = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.txtName = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.panelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupDataSourceList)).BeginInit();
            this.groupDataSourceList.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.listDataSourceList)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupLogin)).BeginInit();
            this.groupLogin.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPasswd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtName)).BeginInit();
            this.SuspendLayout();
            // 
            // panelHeader
            // 
            this.panelHeader.BackColor = System.Drawing.Color.White;
            this.panelHeader.Controls.Add(this.labelHeaderText);
            this.panelHeader.Controls.Add(this.pictureHeaderImage);
            resources.ApplyResources(this.panelHeader, "panelHeader");
            this.panelHeader.Name = "panelHeader";
            // 
            // labelHeaderText
            // 
            resources.ApplyResources(this.labelHeaderText, "labelHeaderText");
            this.labelHeaderText.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(96)))), ((int)(((byte)(128)))));
            this.labelHeaderText.Name = "labelHeaderText";
            // 
            // pictureHeaderImage
            // 
            this.pictureHeaderImage.Image = global::Galtarix.Database.Properties.Resources.galtarixCircle;
            resources.ApplyResources(this.pictureHeaderImage, "pictureHeaderImage");
            this.pictureHeaderImage.Name = "pictureHeaderImage";
            this.pictureHeaderImage.TabStop = false;
            // 
            // lbPwd
            // 
            resources.ApplyResources(this.lbPwd, "lbPwd");
            this.lbPwd.BackColor = System.Drawing.Color.Transparent;
            this.lbPwd.Name = "lbPwd";
            // 
            // lbUser
            // 
            resources.ApplyResources(this.lbUser, "lbUser");
            this.lbUser.BackColor = System.Drawing.Color.Transparent;
            this.lbUser.Name = "lbUser";
            // 
            // groupDataSourceList
            // 
            resources.ApplyResources(this.groupDataSourceList, "groupDataSourceList");
            this.groupDataSourceList.Controls.Add(this.listDataSourceList);
            this.groupDataSourceList.Name = "groupDataSourceList";
            this.groupDataSourceList.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // listDataSourceList
            // 
            resources.ApplyResources(this.listDataSourceList, "listDataSourceList");
            this.listDataSourceList.ItemSettings.DefaultImage = global::Galtarix.Database.Properties.Resources.ODBCS;
            this.listDataSourceList.ItemSettings.HideSelection = false;
            this.listDataSourceList.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single;
            this.listDataSourceList.MainColumn.Sorting = Infragistics.Win.UltraWinListView.Sorting.Ascending;
            this.listDataSourceList.Name = "listDataSourceList";
            // 
            // groupLogin
            // 
            resources.ApplyResources(this.groupLogin, "groupLogin");
            this.groupLogin.Controls.Add(this.labeltestResult);
            this.groupLogin.Controls.Add(this.btnTest);
            this.groupLogin.Controls.Add(this.txtPasswd);
            this.groupLogin.Controls.Add(this.txtName);
            this.groupLogin.Controls.Add(this.lbUser);
            this.groupLogin.Controls.Add(this.lbPwd);
            this.groupLogin.Name = "groupLogin";
            this.groupLogin.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // labeltestResult
            // 
            resources.ApplyResources(this.labeltestResult, "labeltestResult");
            this.labeltestResult.BackColor = System.Drawing.Color.Transparent;
            this.labeltestResult.Name = "labeltestResult";
            // 
            // btnTest
            // 
            resources.ApplyResources(this.btnTest, "btnTest");
            this.btnTest.Name = "btnTest";
            this.btnTest.Click += new System.EventHandler(this.btnTest_Click);
            // 
            // txtPasswd
            // 
            resources.ApplyResources(this.txtPasswd, "txtPasswd");
            this.txtPasswd.Name = "txtPasswd";
            this.txtPasswd.PasswordChar = '*';
            // 
            // txtName
            // 
            resources.ApplyResources(this.txtName, "txtName");
            this.txtName.Name = "txtName";
            // 
            // ctlDBSelectODBC
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.groupLogin);
            this.Controls.Add(this.groupDataSourceList);
            this.Controls.Add(this.panelHeader);
            this.Name = "ctlDBSelectODBC";
            this.panelHeader.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupDataSourceList)).EndInit();
            this.groupDataSourceList.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.listDataSourceList)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupLogin)).EndInit();
            this.groupLogin.ResumeLayout(false);
            this.groupLogin.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPasswd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtName)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
