namespace Galtarix.Database.Forms
{
    partial class dlgOracleDBConn
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(dlgOracleDBConn));
            Infragistics.Win.Appearance appearance6 = new Infragistics.Win.Appearance();
            this.pnODBC = new System.Windows.Forms.Panel();
            this.gbLogin = new Infragistics.Win.Misc.UltraGroupBox();
            this.txtPwd = new System.Windows.Forms.TextBox();
            this.txtUserName = new System.Windows.Forms.TextBox();
            this.lblPwd = new System.Windows.Forms.Label();
            this.lblUserName = new System.Windows.Forms.Label();
            this.gbDataSource = new Infragistics.Win.Misc.UltraGroupBox();
            this.txtDataSrc = new System.Windows.Forms.TextBox();
            this.lblDataSrc = new System.Windows.Forms.Label();
            this.cmTest = new Infragistics.Win.Misc.UltraButton();
            this.btnHelp = new Infragistics.Win.Misc.UltraButton();
            this.OK_Button = new Infragistics.Win.Misc.UltraButton();
            this.Cancel_Button = new Infragistics.Win.Misc.UltraButton();
            this.pnODBC.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbLogin)).BeginInit();
            this.gbLogin.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbDataSource)).BeginInit();
            this.gbDataSource.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnODBC
            // 
            this.pnODBC.Controls.Add(this.gbLogin);
            this.pnODBC.Controls.Add(this.gbDataSource);
            resources.ApplyResources(this.pnODBC, "pnODBC");
            this.pnODBC.Name = "pnODBC";
            // 
            // gbLogin
            // 
            this.gbLogin.Controls.Add(this.txtPwd);
            this.gbLogin.Controls.Add(this.txtUserName);
            this.gbLogin.Controls.Add(this.lblPwd);
            this.gbLogin.Controls.Add(this.lblUserName);
            resources.ApplyResources(this.gbLogin, "gbLogin");
            this.gbLogin.Name = "gbLogin";
            this.gbLogin.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003;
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
            // gbDataSource
            // 
            this.gbDataSource.Controls.Add(this.txtDataSrc);
            this.gbDataSource.Controls.Add(this.lblDataSrc);
            resources.ApplyResources(this.gbDataSource, "gbDataSource");
            this.gbDataSource.Name = "gbDataSource";
            this.gbDataSource.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003;
            // 
            // txtDataSrc
            // 
            resources.ApplyResources(this.txtDataSrc, "txtDataSrc");
            this.txtDataSrc.Name = "txtDataSrc";
            // 
            // lblDataSrc
            // 
            resources.ApplyResources(this.lblDataSrc, "lblDataSrc");
            this.lblDataSrc.BackColor = System.Drawing.Color.Transparent;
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
            this.Cancel_Button.Click += new System.EventHandler(this.Cancel_Button_Click);
            // 
            // dlgOracleDBConn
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
            this.Name = "dlgOracleDBConn";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.dlgDBConn_Load);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.dlgDBConn_FormClosing);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.dlgOracleDBConn_FormClosed);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.dlgOracleDBConn_KeyDown);
            this.pnODBC.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.gbLogin)).EndInit();
            this.gbLogin.ResumeLayout(false);
            this.gbLogin.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.gbDataSource)).EndInit();
            this.gbDataSource.ResumeLayout(false);
            this.gbDataSource.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion
    }
}
