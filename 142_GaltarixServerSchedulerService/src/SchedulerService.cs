using System;
using System.Diagnostics;
using System.ServiceModel;
using System.ServiceModel.Description;
using System.ServiceProcess;

using Galtarix.Server.Scheduler;
using Galtarix.Server.Scheduler.Interface;
using Galtarix.Server.SchedulerService;

namespace Galtarix.Server.SchedulerService
{
    public class SchedulerService : ServiceBase
    {
        private const string sLog = "Galtarix Server Scheduler";
        private const string sSource = "ServerSchedulerService";

        private ServiceHost SchedulerServiceHost;

        private System.ComponentModel.IContainer components;

        public SchedulerService()
        {
            InitializeComponent();            
        }

        protected override void OnStart(string[] args)
        {
            CreateServiceHost();
        }

        protected override void OnStop()
        {
            CloseServiceHost(this);
        }


        /// <summary>
        /// Closes the service host.
        /// </summary>
        public void CloseServiceHost(SchedulerService oSchedulerService)
        {
            try
            {
                Galtarix.Server.Scheduler.SchedulerImpl.Instance.Close();
                SchedulerServiceHost.Close();
                oSchedulerService.Dispose();
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.Message);
            }

            //The Close call raises an exception if the operation times out before the service can be gracefully closed. 
            // Dispose does not raise any exceptions.
            //We recommend that you call AbortO when an exception is raised. 
            //You can also wrap the call to Dispose(), a finally-block of a using block, and so on with a try/catch block
            finally
            {
                if (SchedulerServiceHost.State == CommunicationState.Faulted)
                {
                    SchedulerServiceHost.Abort();
                }
            }
        }

        public void CreateServiceHost()
        {
            try
            {
                // neue ServiceHost Instanz anlegen
                // The single scheduler is created here, as the framework creates it when the host opens;
                // Mono would create it only at the first call.
                SchedulerServiceHost = new ServiceHost(new Galtarix.Server.Scheduler.SchedulerImpl());

                // Adress und Port aus der Registry lesen
                int iPort = 0;
                iPort = Galtarix.Mailroom.Application.Configuration.Instance.RegistryKeySchedulerPort;
                if (iPort == -1)
                {
                    // Wenn weder TCP_port noch TCP_Port_Scheduler in der Registry sind, default 5000
                    iPort = 5000;
                }
                // Schedulerendpoint definieren, in Namen channel
                NetTcpBinding channel = new NetTcpBinding(SecurityMode.None);
                // Default ist 10 Minuten 
                channel.ReceiveTimeout = new TimeSpan(24, 0, 0);
                channel.OpenTimeout = new TimeSpan(0, 10, 0);

                // Clients connect on this machine only (net.tcp://localhost): listen on the loopback address alone
                Uri baseAddress = new Uri("net.tcp://127.0.0.1:" + iPort + "/SchedulerSessionPipe");

                SchedulerServiceHost.AddServiceEndpoint(
                                                       typeof(Galtarix.Server.Scheduler.Interface.IScheduler),
                                                       channel,
                                                       baseAddress);

                ServiceThrottlingBehavior st = new ServiceThrottlingBehavior();
                //Controls the number of incoming concurrent calls. Default=10 
                st.MaxConcurrentCalls = 128;

                //Controls the number of service instances that the system allows at any one time. Default = Int32.MaxValue                
                st.MaxConcurrentInstances = Int32.MaxValue;

                //Controls the number of sessions the system allows at any one time. Default = 10                
                st.MaxConcurrentSessions = 128; 
                SchedulerServiceHost.Description.Behaviors.Add(st);

                SchedulerServiceHost.Open();
                WorkerChannel.KeepNoSessionList(SchedulerServiceHost);
            }
            catch (Exception eException)
            {
                String sLogEntry = "Scheduler Service Host-Initialisation: ";
                sLogEntry += "The Scheduler Service could not be started. \nMessage: ";
                sLogEntry += eException.Message;

                if (eException.InnerException != null)
                {
                    sLogEntry += "|| Inner Exception: ";
                    sLogEntry += eException.InnerException.Message;
                }

                EventLog.WriteEntry(SchedulerService.sSource, sLogEntry,
                  EventLogEntryType.Error, 120);                
                throw;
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
            components = new System.ComponentModel.Container();
            this.ServiceName = sSource;
        }
    }
}
