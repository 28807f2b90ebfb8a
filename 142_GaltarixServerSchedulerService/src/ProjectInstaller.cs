using System;
using System.Collections;
using System.ComponentModel;
using System.Configuration.Install;
using System.ServiceProcess;
using Microsoft.Win32;

namespace Galtarix.Server.SchedulerService
{
    [RunInstaller(true)]
    public class ProjectInstaller : Installer
    {
        #region private variables

        // Name of environment variable for account user name.

        private const string ENV_Username = "Galtarix.Username";

        // Name of environment variable for account password.

        private const string ENV_Password = "Galtarix.Password";

        // Name of environment variable for display name of the uinstalling service. 

        private const string ENV_DisplayName = "Galtarix.DisplayName";

        // Name of environment variable for description description of the uinstalling service. 

        private const string ENV_Description = "Galtarix.Description";

        // Name of environment variable for interactive processes access.

        private const string ENV_Interactive = "Galtarix.Interactive";

        // Name of environment variable for service startup type.

        private const string ENV_StartupType = "Galtarix.StartupType";

        private System.ComponentModel.IContainer components;

        internal ServiceProcessInstaller ServerSchedulerProcessInstaller;

        internal ServiceInstaller ServerScheduler;

        private int m_Servicenumber = 1;

        private ServiceProcessInstaller m_ServiceProcessInstaller = new ServiceProcessInstaller();

        private ServiceInstaller m_ServiceInstaller = new ServiceInstaller();

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="ProjectInstaller"/> class.
        /// </summary>
        public ProjectInstaller()
        {
            
        }

        #endregion

        #region Other impementations

        /// <summary>
        /// When overridden in a derived class, performs the installation.
        /// </summary>
        /// <param name="stateSaver">An <see cref="T:System.Collections.IDictionary"/> used to save information needed to perform a commit, rollback, or uninstall operation.</param>
        /// <exception cref="T:System.Configuration.Install.InstallException">
        /// 	<paramref name="stateSaver"/> is either a null reference (Nothing in Visual Basic) or an empty dictionary. </exception>
        /// <exception cref="T:System.ArgumentException">
        /// The context information associated with this installer is invalid. </exception>
        public override void Install(IDictionary stateSaver)
        {
            RegistryKey objHklmSystem = null, objHklmCCSet = null, objCtrlSvc = null;
            RegistryKey objResult = null;
            String sAgentAccountUsername = "";
            String sAgentAccountPassword = "";
            String sAgentDisplayName = "";
            String sAgentDescription = "";
            ServiceAccount eAccount = ServiceAccount.LocalService;
            Boolean bInteractive = false;
            int iValue;
            ServiceStartMode enumStartupType = ServiceStartMode.Manual;
            String sStartupType="";
            Initialize();
            // Use the environmental variable for user name.
            
            sAgentAccountUsername = Environment.GetEnvironmentVariable(ENV_Username);
            sAgentAccountPassword = Environment.GetEnvironmentVariable(ENV_Password);
            if (!String.IsNullOrEmpty(sAgentAccountUsername))
            {
                // The user account is used for installation.

                eAccount = ServiceAccount.User;
            }
            else
            {
                // The service is installed manually or from the autorun.

                eAccount = ServiceAccount.LocalSystem;

                // Read value of the Interactive parameter to determine interactive state.

                string sInteractive = Environment.GetEnvironmentVariable(ENV_Interactive);

                if (String.IsNullOrEmpty(sInteractive) || sInteractive == "1")
                {
                    // Interactive if environmental variable is null or has a value "1".

                    bInteractive = true;
                
            }
            }

            // Read value of the DisplayName parameter and store it in the variable.

            sAgentDisplayName = Environment.GetEnvironmentVariable(ENV_DisplayName);

            if (String.IsNullOrEmpty(sAgentDisplayName))
            {

                // Read existing service display name if enviromental variable is null.

                sAgentDisplayName = m_ServiceInstaller.DisplayName;
            }            
            
            // Read value of the Description parameter and store it in the variable.

            sAgentDescription = Environment.GetEnvironmentVariable(ENV_Description);

            if (String.IsNullOrEmpty(sAgentDescription))
            {

                // Read existing service description if enviromental variable is null.

                sAgentDescription = m_ServiceInstaller.Description;
            }
            
            // Read value of the StartupType parameter and store it in the variable.

            sStartupType = Environment.GetEnvironmentVariable(ENV_StartupType);
            if (int.TryParse(sStartupType, out iValue))
            {
                enumStartupType = (ServiceStartMode)iValue;
            }
            else
            {
                enumStartupType = ServiceStartMode.Manual;
            }

            // Set all paramenters of the service.

            try
            {
                // Set the service startup type.

                m_ServiceInstaller.StartType = enumStartupType;

                // Set the service account for installation.

                m_ServiceProcessInstaller.Account = eAccount;

                if (eAccount == ServiceAccount.User)
                {
                    // Not set password and user name if only one SYSTEM account presents on computer.

                    m_ServiceProcessInstaller.Password = sAgentAccountPassword;
                    m_ServiceProcessInstaller.Username = sAgentAccountUsername;
                }

                m_ServiceInstaller.DisplayName = sAgentDisplayName;
                
                base.Install(stateSaver);

                // Finally set the descripion of the installed service.
                // Open the HKEY_LOCAL_MACHINE\SYSTEM key.
                objHklmSystem = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("System");

                // Open CurrentControlSet.
                objHklmCCSet = objHklmSystem.OpenSubKey("CurrentControlSet");

                // Go to the services key.
                objCtrlSvc = objHklmCCSet.OpenSubKey("Services");

                // Get the key for the Simple Service.
                objResult = objCtrlSvc.OpenSubKey(m_ServiceInstaller.ServiceName, true);

                // Add the Description.
                objResult.SetValue("Description", sAgentDescription);

                if (m_Servicenumber > 1)
                {
                    //append the service number to identify multiple installations
                    objResult.SetValue("ImagePath", objResult.GetValue("ImagePath").ToString() + " " + m_Servicenumber.ToString());
                }

                if (eAccount == ServiceAccount.LocalSystem && objResult.GetValue("Type") != null)
                {
                    // Add the Service Type if the LocalSystem account type is set.

                    if (bInteractive)
                    {
                        // Set a flag to interactive state if it is required.

                        objResult.SetValue("Type", (int)objResult.GetValue("Type") | 0x100);
                    }
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("An exception was thrown during service installation:\n" + ex.ToString());
                throw;
            }
            finally
            {
                if (objResult != null) objResult.Close();
                if (objCtrlSvc != null) objCtrlSvc.Close();
                if (objHklmCCSet != null) objHklmCCSet.Close();
                if (objHklmSystem != null) objHklmSystem.Close();
            }
        }

        /// <summary>
        /// When overridden in a derived class, removes the installation.
        /// </summary>
        /// <param name="savedState">An <see cref="T:System.Collections.IDictionary"/> that contains the state of the computer after the installation was complete.</param>
        public override void Uninstall(IDictionary savedState)
        {
            Initialize();
            base.Uninstall(savedState);
        }

        /// <summary>
        /// Initializes the settings for each service.
        /// </summary>
        private void Initialize()
        {
            this.m_ServiceProcessInstaller = new ServiceProcessInstaller();
            this.m_ServiceInstaller = new ServiceInstaller();

            // 
            // m_ServiceProcessInstaller
            // 

            this.m_ServiceProcessInstaller.Account = ServiceAccount.LocalSystem;

            // Do not set the password for the LocalSystem account on some systems.

            this.m_ServiceProcessInstaller.Password = null;
            this.m_ServiceProcessInstaller.Username = null;

            // 
            // m_ServiceInstaller
            // 
            this.m_ServiceInstaller.Description = "Server Scheduler";
            this.m_ServiceInstaller.DisplayName = "Server Scheduler";
            this.m_ServiceInstaller.ServiceName = "Server Scheduler";

            // This service is started automatically.
            this.m_ServiceInstaller.StartType = ServiceStartMode.Automatic;

            this.Installers.AddRange(new Installer[] { m_ServiceInstaller, m_ServiceProcessInstaller });
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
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
            this.ServerSchedulerProcessInstaller = new System.ServiceProcess.ServiceProcessInstaller();
            this.ServerScheduler = new System.ServiceProcess.ServiceInstaller();
            // 
            // ServerSchedulerProcessInstaller
            // 
            this.ServerSchedulerProcessInstaller.Account = System.ServiceProcess.ServiceAccount.LocalSystem;
            this.ServerSchedulerProcessInstaller.Password = null;
            this.ServerSchedulerProcessInstaller.Username = null;
            // 
            // ServerScheduler
            // 
            this.ServerScheduler.Description = "Install the KTM Scheduler Service";
            this.ServerScheduler.DisplayName = "Server Scheduler";
            this.ServerScheduler.ServiceName = "Server Scheduler";
            // 
            // ProjectInstaller
            // 
            this.Installers.AddRange(new System.Configuration.Install.Installer[] {
            this.ServerSchedulerProcessInstaller,
            this.ServerScheduler});

        }

        #endregion
        #endregion
    }
}
