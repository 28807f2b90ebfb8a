/*
 * Wizard page where the user picks a database server from a discovered list, chooses a login mode
 * and may test the connection. InitMe fills the list through MSsql.GetServerList and stores the
 * title used by the test message boxes, so it has to run before the Test button is used. The
 * option set's value drives the rest: 0 disables and clears the name and password boxes, while 1
 * makes a user name mandatory in checkConnection. checkConnection serves both the Test button and
 * IsConnectionValid, building a connection string from the selected server key and the typed
 * credentials.
 */
using System;
using System.Data;
using System.Resources;
using System.Windows.Forms;

namespace Galtarix.Database.Wizard
{
    public class ctlDBSelectServer : System.Windows.Forms.UserControl
    {

        private const int nCONTEXTID = 3215;
        /// <summary>
        /// Message texts for the Test button come from the dlgDBWizard_lng resources in the
        /// assembly that holds dlgDBWizard.
        /// </summary>
        private ResourceManager m_oResMgr = new ResourceManager("Galtarix.Database.Wizard.dlgDBWizard_lng", typeof(dlgDBWizard).Module.Assembly);
        private string msgboxtitle = "";
        #region " Windows Form Designer generated code "

        public ctlDBSelectServer() : base()
        {
            InitializeComponent();
        }

        // UserControl overrides dispose to clean up the component list.
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if ((components != null))
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.
        // Do not modify it using the code editor.
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Label labelHeaderText;
        private System.Windows.Forms.PictureBox pictureHeaderImage;
        internal System.Windows.Forms.Label lbPwd;
        internal System.Windows.Forms.Label lbUser;
        internal Infragistics.Win.Misc.UltraGroupBox groupServerList;
        private Infragistics.Win.UltraWinListView.UltraListView listServerList;
        internal Infragistics.Win.Misc.UltraGroupBox groupLogin;
        private Infragistics.Win.UltraWinEditors.UltraOptionSet optionAuthentication;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtPasswd;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtName;
        private Infragistics.Win.Misc.UltraButton btnTest;
        private System.Windows.Forms.Label labeltestResult;
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(ctlDBSelectServer));
            this.panelHeader = new System.Windows.Forms.Panel();
            this.labelHeaderText = new System.Windows.Forms.Label();
            this.pictureHeaderImage = new System.Windows.Forms.PictureBox();
            this.lbPwd = new System.Windows.Forms.Label();
            this.lbUser = new System.Windows.Forms.Label();
            this.groupServerList = new Infragistics.Win.Misc.UltraGroupBox();
            this.listServerList = new Infragistics.Win.UltraWinListView.UltraListView();
            var withEventsField_appearance1 = new Infragistics.Win.Appearance();
            var UltraListViewItem1 = new Infragistics.Win.UltraWinListView.UltraListViewItem("ODBC", null, null);
            var UltraListViewItem2 = new Infragistics.Win.UltraWinListView.UltraListViewItem("SQL Server", null, null);
            this.groupLogin = new Infragistics.Win.Misc.UltraGroupBox();
            this.labeltestResult = new System.Windows.Forms.Label();
            this.btnTest = new Infragistics.Win.Misc.UltraButton();
            this.txtPasswd = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.txtName = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.optionAuthentication = new Infragistics.Win.UltraWinEditors.UltraOptionSet();
            var withEventsField_valueListItem1 = new Infragistics.Win.ValueListItem();
            var withEventsField_valueListItem2 = new Infragistics.Win.ValueListItem();
            this.panelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.pictureHeaderImage).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.groupServerList).BeginInit();
            this.groupServerList.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.listServerList).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.groupLogin).BeginInit();
            this.groupLogin.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtPasswd).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.txtName).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.optionAuthentication).BeginInit();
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
            this.labelHeaderText.ForeColor = System.Drawing.Color.FromArgb((int)(((byte)(0))), (int)(((byte)(96))), (int)(((byte)(128))));
            this.labelHeaderText.Name = "labelHeaderText";
            // 
            // pictureHeaderImage
            // 
            this.pictureHeaderImage.Image = Properties.Resources.galtarixCircle;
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
            // groupServerList
            // 
            resources.ApplyResources(this.groupServerList, "groupServerList");
            this.groupServerList.Controls.Add(this.listServerList);
            this.groupServerList.Name = "groupServerList";
            this.groupServerList.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2007;
            // 
            // listServerList
            // 
            withEventsField_appearance1.Image = Properties.Resources.DBSrv;
            resources.ApplyResources(withEventsField_appearance1.FontData, "appearance1.FontData");
            resources.ApplyResources(withEventsField_appearance1, "appearance1");
            withEventsField_appearance1.ForceApplyResources = "FontData|";
            this.listServerList.Appearance = withEventsField_appearance1;
            resources.ApplyResources(this.listServerList, "listServerList");
            UltraListViewItem1.Key = "1";
            UltraListViewItem2.Key = "0";
            this.listServerList.Items.AddRange(new Infragistics.Win.UltraWinListView.UltraListViewItem[] { UltraListViewItem1, UltraListViewItem2 });
            this.listServerList.ItemSettings.DefaultImage = Properties.Resources.DBSrv;
            this.listServerList.ItemSettings.HideSelection = false;
            this.listServerList.ItemSettings.SelectionType = Infragistics.Win.UltraWinListView.SelectionType.Single;
            this.listServerList.MainColumn.Sorting = Infragistics.Win.UltraWinListView.Sorting.Ascending;
            this.listServerList.Name = "listServerList";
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
            this.groupLogin.Controls.Add(this.optionAuthentication);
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
            // optionAuthentication
            // 
            this.optionAuthentication.BackColor = System.Drawing.Color.Transparent;
            this.optionAuthentication.BackColorInternal = System.Drawing.Color.Transparent;
            this.optionAuthentication.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
            withEventsField_valueListItem1.DataValue = 0;
            resources.ApplyResources(withEventsField_valueListItem1, "valueListItem1");
            withEventsField_valueListItem1.ForceApplyResources = "";
            withEventsField_valueListItem2.DataValue = 1;
            resources.ApplyResources(withEventsField_valueListItem2, "valueListItem2");
            withEventsField_valueListItem2.ForceApplyResources = "";
            this.optionAuthentication.Items.AddRange(new Infragistics.Win.ValueListItem[] { withEventsField_valueListItem1, withEventsField_valueListItem2 });
            this.optionAuthentication.ItemSpacingVertical = 8;
            resources.ApplyResources(this.optionAuthentication, "optionAuthentication");
            this.optionAuthentication.Name = "optionAuthentication";
            this.optionAuthentication.ValueChanged += new System.EventHandler(this.optionAuthentication_ValueChanged);
            // 
            // ctlDBSelectServer
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.groupLogin);
            this.Controls.Add(this.groupServerList);
            this.Controls.Add(this.panelHeader);
            this.Name = "ctlDBSelectServer";
            this.panelHeader.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.pictureHeaderImage).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.groupServerList).EndInit();
            this.groupServerList.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.listServerList).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.groupLogin).EndInit();
            this.groupLogin.ResumeLayout(false);
            this.groupLogin.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.txtPasswd).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.txtName).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.optionAuthentication).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
        public void InitMe(ref Infragistics.Win.Misc.UltraButton nextBtn, string msgboxTitle)
        {
            var sqlUtil = new MSsql();
            msgboxtitle = msgboxTitle;
            // The result label is hidden on each call; the Test button reports its outcome through
            // message boxes.
            labeltestResult.Visible = false;

            System.Data.DataTable sqlTable;
            sqlTable = sqlUtil.GetServerList();

            listServerList.Items.Clear();
            foreach (System.Data.DataRow sqlrow in sqlTable.Rows)
            {
                string servername;
                // Column 0 holds the server and column 1 the instance: a row with DBHOST and
                // SQLEXPRESS becomes DBHOST\SQLEXPRESS, while an empty instance leaves just
                // DBHOST. The joined text is also the item key that SqlServerName returns.
                if (sqlrow[1].ToString() == string.Empty)
                {
                    servername = sqlrow[0].ToString();
                }
                else
                {
                    servername = sqlrow[0].ToString() + "\\" + sqlrow[1].ToString();
                }
                listServerList.Items.Add(servername, servername);
            }

            // With no servers found, the caller's Next button is disabled; this method never sets
            // it back to enabled.
            if (listServerList.Items.Count == 0)
            {
                nextBtn.Enabled = false;
            }
        }

        public int ContextID
        {
            get
            {
                return nCONTEXTID;
            }
        }

        public string SqlServerName
        {
            get
            {
                try
                {
                    // Returns the key of the selected item, which InitMe set to the server text;
                    // with no selection the indexing throws and becomes an empty string.
                    return listServerList.SelectedItems[0].Key;
                }
                catch
                {
                    return string.Empty;
                }
            }
            set
            {
                listServerList.SelectedItems.Clear();
                try
                {
                    listServerList.SelectedItems.Add(listServerList.Items[value]);
                    //For keyboard to work item has to be activated
                    //Active Item and focus are also needed
                    listServerList.Items[value].Activate();
                    listServerList.ActiveItem.BringIntoView();
                    listServerList.Focus();
                }
                catch
                {
                    //If no server is found select the first one
                    if (listServerList.Items.Count > 0)
                    {
                        // When the key lookup fails, the first item is both selected and
                        // activated, so SqlServerName then returns its key; an empty list leaves
                        // nothing selected.
                        listServerList.SelectedItems.Add(listServerList.Items[0]);
                        listServerList.Items[0].Activate();
                    }
                    listServerList.Focus();
                }
            }
        }

        public int AuthenticationType
        {
            get
            {
                try
                {
                    // Yields the chosen option's DataValue, 0 or 1 as set by the designer; with no
                    // option chosen the conversion throws and -1 is returned.
                    return Convert.ToInt32(optionAuthentication.Value.ToString());
                }
                catch
                {
                    return -1;
                }
            }
            set
            {
                try
                {
                    // A value matching neither option is still passed to the option set, and any
                    // exception it raises is ignored.
                    optionAuthentication.Value = value;
                }
                catch
                {
                }
            }
        }

        public string UserName
        {
            get
            {
                return txtName.Text;
            }
            set
            {
                txtName.Text = value;
            }
        }

        public string Password
        {
            get
            {
                return txtPasswd.Text;
            }
            set
            {
                txtPasswd.Text = value;
            }
        }

        public bool IsConnectionValid
        {
            // Each read runs the full check again, including MSsql's connection check, with no
            // cached result.
            get
            {
                return checkConnection();
            }
        }

        private void optionAuthentication_ValueChanged(object sender, EventArgs e)
        {
            // Mode 0 clears the name and password as well as disabling them, so switching back to
            // 1 starts with empty boxes.
            if (Convert.ToInt32(optionAuthentication.Value.ToString()) == 0)
            {
                txtName.Enabled = false;
                txtName.Text = string.Empty;
                txtPasswd.Enabled = false;
                txtPasswd.Text = string.Empty;
            }
            else
            {
                txtName.Enabled = true;
                txtPasswd.Enabled = true;
            }
        }

        private void btnTest_Click(object sender, EventArgs e)
        {
            if (checkConnection() == true)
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
            var util = new MSsql();
            try
            {
                // A missing server fails at once, and mode 1 with an empty user name fails without
                // trying to connect.
                if (SqlServerName == string.Empty)
                {
                    return false;
                }
                if (UserName ==  string.Empty && optionAuthentication.Value.ToString() == "1")
                {
                    return false;
                }
                // The catalog argument is an empty string, so only the server and credentials are
                // tested; a second MSsql built from that string performs the actual check, and any
                // exception along the way ends as false.
                string sConnStr = util.BuildConnStr(SqlServerName, "", UserName, Password);
                util = new MSsql(sConnStr);
                return util.checkConnection();
            }
            catch
            {
                return false;
            }
        }
    }
}
