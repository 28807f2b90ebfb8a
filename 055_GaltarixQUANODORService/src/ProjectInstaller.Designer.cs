namespace Galtarix.QUANODOR.Service
{
    using System.ComponentModel;

    /// <summary>
    /// Project installer Designer class.
    /// </summary>
    [RunInstaller(true)]
    public class ProjectInstaller : System.Configuration.Install.Installer
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;

        private System.ServiceProcess.ServiceInstaller QUANODORService;

        internal System.ServiceProcess.ServiceProcessInstaller QUANODORProcessInstaller;

        public ProjectInstaller()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.QUANODORProcessInstaller = new System.ServiceProcess.ServiceProcessInstaller();
            this.QUANODORService = new System.ServiceProcess.ServiceInstaller();
            // 
            // QUANODORProcessInstaller
            // 
            this.QUANODORProcessInstaller.Account = System.ServiceProcess.ServiceAccount.NetworkService;
            this.QUANODORProcessInstaller.Password = null;
            this.QUANODORProcessInstaller.Username = null;
            // 
            // QUANODORService
            // 
            this.QUANODORService.Description = "Install the Galtarix Search and Matching  Service";
            this.QUANODORService.DisplayName = "QUANODOR Service";
            this.QUANODORService.ServiceName = "Galtarix Search and Matching Service";
            // 
            // ProjectInstaller
            // 
            this.Installers.AddRange(new System.Configuration.Install.Installer[] {
            this.QUANODORProcessInstaller,
            this.QUANODORService});
        }

        #endregion
    }
}
