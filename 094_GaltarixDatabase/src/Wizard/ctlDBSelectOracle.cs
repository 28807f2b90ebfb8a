/*
 * Wizard page that collects an Oracle server name, user name and password and tests them. Each
 * test builds a connection string with Oracle.BuildConnStr and no catalog, constructs an Oracle
 * object with that string and calls its checkConnection. The Test button and the IsConnectionValid
 * property both run this check live. Message box texts come from the wizard's resource set, and
 * the caption comes from InitMe.
 */
namespace Galtarix.Database.Wizard
{
    using System;
    using System.Text;
    using System.ComponentModel;
    using System.Drawing;
    using System.Data;
    using System.Windows.Forms;
    using System.Resources;
    using Infragistics.Win.Misc;

    public class ctlDBSelectOracle : System.Windows.Forms.UserControl
    {
        private const int nCONTEXTID = 3220;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panelHeader;
        private System.Windows.Forms.Label labelHeaderText;
        private System.Windows.Forms.PictureBox pictureHeaderImage;
        internal Label lbPwd;
        internal Label lbUser;
        internal UltraGroupBox groupLogin;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtPasswd;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtName;
        private Infragistics.Win.Misc.UltraButton btnTest;
        private Label labeltestResult;
        private Infragistics.Win.UltraWinEditors.UltraTextEditor txtServerName;
        internal Label label2;
        
        /// <summary>
        /// Loaded from the assembly that holds dlgDBWizard; supplies the ConnectionOK and
        /// ConnectionNOK texts.
        /// </summary>
        private ResourceManager m_oResMgr = new ResourceManager("Galtarix.Database.Wizard.dlgDBWizard_lng", typeof(dlgDBWizard).Module.Assembly);
        private string msgboxtitle = "";
        
        public ctlDBSelectOracle()
		{
			InitializeComponent();
		}
        
        /// <summary>
        /// Hides the result label and stores the caption shown by the test message boxes, so it
        /// should run before the Test button is used.
        /// </summary>
        public void InitMe(ref UltraButton nextBtn, string msgboxTitle)
        {
            Oracle db = new Oracle();
            labeltestResult.Visible = false;
            msgboxtitle = msgboxTitle;
        }
        
        public int ContextID
        {
            get { return nCONTEXTID; }
        }

        public string ServerName
        {
            get
            {
                return txtServerName.Text;
            }
            set
            {
                txtServerName.Text = value;
                // Moves focus to the server box so the user can edit the value that was just set.
                txtServerName.Focus();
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

        /// <summary>
        /// Performs a fresh connection attempt on every read, so reading it may block while the
        /// server is contacted.
        /// </summary>
        public bool IsConnectionValid
        {
            get
            {
                return checkConnection();
            }
        }

        private void btnTest_Click(object sender, System.EventArgs e)
        {
            if (checkConnection())
            {
                MessageBox.Show(m_oResMgr.GetString("ConnectionOK"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else
            {
                MessageBox.Show(m_oResMgr.GetString("ConnectionNOK"), msgboxtitle, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// An empty server name fails at once without contacting anything, and any exception while
        /// building or testing the string is reported as false.
        /// </summary>
        private bool checkConnection()
        {
            Oracle d = new Oracle();
            string cnStr = String.Empty;
            bool isValid = false;
            try
            {
                if (ServerName == String.Empty)
                    return false;
                cnStr = d.BuildConnStr(ServerName, "", UserName, Password);
                d = new Oracle(cnStr);
                isValid = d.checkConnection();
                return isValid;
            }
            catch (Exception ex)
            {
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
        
        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ctlDBSelectOracle));
            this.panelHeader = new Panel();
            this.labelHeaderText = new Label();
            this.pictureHeaderImage = new PictureBox();
            this.lbPwd = new Label();
            this.lbUser = new Label();
            this.txtServerName = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.groupLogin = new Infragistics.Win.Misc.UltraGroupBox();
            this.labeltestResult = new System.Windows.Forms.Label();
            this.btnTest = new Infragistics.Win.Misc.UltraButton();
            this.txtPasswd = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.txtName = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
            this.label2 = new System.Windows.Forms.Label();
            this.panelHeader.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServerName)).BeginInit();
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
            // txtServerName
            // 
            resources.ApplyResources(this.txtServerName, "txtServerName");
            this.txtServerName.Name = "txtServerName";
            // 
            // groupLogin
            // 
            resources.ApplyResources(this.groupLogin, "groupLogin");
            this.groupLogin.Controls.Add(this.txtServerName);
            this.groupLogin.Controls.Add(this.labeltestResult);
            this.groupLogin.Controls.Add(this.btnTest);
            this.groupLogin.Controls.Add(this.txtPasswd);
            this.groupLogin.Controls.Add(this.txtName);
            this.groupLogin.Controls.Add(this.lbUser);
            this.groupLogin.Controls.Add(this.lbPwd);
            this.groupLogin.Controls.Add(this.label2);
            this.groupLogin.Name = "groupLogin";
            this.groupLogin.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003;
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
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.BackColor = System.Drawing.Color.Transparent;
            this.label2.Name = "label2";
            // 
            // ctlDBSelectOracle
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.groupLogin);
            this.Controls.Add(this.panelHeader);
            this.Name = "ctlDBSelectOracle";
            this.panelHeader.ResumeLayout(false);
            this.panelHeader.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureHeaderImage)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtServerName)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.groupLogin)).EndInit();
            this.groupLogin.ResumeLayout(false);
            this.groupLogin.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.txtPasswd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtName)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
