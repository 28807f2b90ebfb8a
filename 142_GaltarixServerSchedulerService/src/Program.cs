/*
 * Starts the scheduler either as a Windows service or, when the first argument is "TestMode" in
 * any casing, as a console process that opens the host, waits for a key and then closes it. A
 * named mutex, held in a static field for the life of the process, keeps a second instance from
 * starting. Failures in the single-instance check propagate out of Main, while failures after it
 * are printed to the console.
 */
using System;
using System.ServiceProcess;
using System.Threading;
using Galtarix.Server.SchedulerService;

namespace Galtarix.Server.SchedulerService
{
    static class Program
    {
        /// <summary>
        /// Application's singleton mutex object.
        /// </summary>
        private static Mutex m_ServiceAppMutex;

        /// <summary>
        /// Der Haupteinstiegspunkt für die Anwendung.
        /// </summary>
        static void Main(string[] args)
        {
            try
            {
                bool createdNew = false;
                // Check whether more than one instance of the application is running:
                m_ServiceAppMutex = new Mutex(true, "Global\\Galtarix.Scheduler.ApplicationMutex", out createdNew);
                // createdNew is false when another process already owns the mutex; the "Global\"
                // prefix makes the name visible across sessions, so the exception ends Main before
                // any host starts.
                if (!createdNew)
                {
                    string sMessage = "Galtarix.Server.SchedulerService is already running. The application cannot be started twice.";

                    Console.WriteLine(sMessage);
                    throw new Exception(sMessage);
                }
            }
            catch(Exception)
            {
                throw;
            }

            try
            {
                if (args.Length == 0)
                {
                    //ServiceStart as Normal
                    ServiceBase.Run(new ServiceBase[] { new SchedulerService() });
                }
                else
                {
                    // Any other first argument falls through, and the process exits without
                    // starting anything.
                    if (args[0].ToLower() == "TestMode".ToLower())
                    {
                        //force AutoStart (Override User Settings for Applicationlog)
                        Environment.SetEnvironmentVariable("NoSchedulerAutoStart", "0");

                        //Start the Service as App
                        SchedulerService oService = new SchedulerService();
                        Console.WriteLine("Service starts");
                        oService.CreateServiceHost();
                        Console.WriteLine("Service is running. Press a key to stop service");
                        Console.Read();
                        Console.WriteLine("Service stops");

                        // The service passes itself so that CloseServiceHost can also dispose it
                        // after closing the scheduler and the host.
                        oService.CloseServiceHost(oService);

                        Console.WriteLine("Service is stopped... Press a key to quit...");
                        Console.Read();
                    }
                
                }

            }
            catch(Exception eException)
            {
                // Nothing is rethrown here, so after a key press the process ends normally.
                Console.WriteLine(eException.Message);
                Console.Read();
            }
        }
    }
}
