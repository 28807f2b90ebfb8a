/*
 * Starts the server either as an interactive console host or as a Windows service, depending on
 * whether any command-line arguments remain after an optional /delay is taken out. Console mode
 * turns the arguments into settings whose instance name keys a machine-wide named mutex, while
 * service mode always uses the "Default" instance. Only the process that creates that mutex goes
 * on, and a second one reports the conflict on the console or in the event log.
 */
namespace Galtarix.QUANODOR.Service
{
    using Galtarix.QUANODOR.Server;
    using Galtarix.QUANODOR.Shared;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.ServiceProcess;
    using System.Text;
    using System.Threading;

    /// <summary>
    /// Class program representing the main program of the application
    /// </summary>
    static class Program
    {
        /// <summary>
        /// Kept in a static field so the mutex object stays referenced, and owned, for the whole
        /// life of the process.
        /// </summary>
        private static Mutex _serviceAppMutex;
        /// <summary>
        /// The main entry point for the application. We specify the principal policy so that windows identity can access its Role.
        /// </summary>
        private static void Main(string[] args)
        {
            WindowsRole.SetAppDomainPrincipalPolicy();
            var instanceName = "Default";
            var sortedArgs = CommandLineParser.Parse(args, true, "=");
            string delayArgumentValue;
            // The value is in seconds, so /delay=30 sleeps 30 000 ms; it is removed so that a
            // command line holding only /delay still runs as a service.
            if (sortedArgs.TryGetValue("/delay", out delayArgumentValue))
            {
                Thread.Sleep(int.Parse(delayArgumentValue) * 1000);
                sortedArgs.Remove("/delay");
            }
            // Any remaining argument selects console mode; with none, the process is handed to the
            // service control manager.
            var runningAsConsole = sortedArgs.Count > 0;
            ConfigSettings configSettings = null;
            if (runningAsConsole)
            {
                Console.OutputEncoding = Encoding.UTF8;
                Console.InputEncoding = Encoding.UTF8;
                configSettings = ParseParametersToConfigSettings.Parse(sortedArgs);
                // A null result ends the run, and the prompt keeps the console open so its
                // messages stay readable.
                if (configSettings is null)
                {
                    Console.WriteLine("Press a key and enter to exit...");
                    Console.Read();
                    return;
                }

                instanceName = configSettings.InstanceName;
            }

            // The "Global\" prefix shares the name across sessions, so a console host and the
            // service with the same instance name exclude each other; with no arguments the name
            // ends in ".Default".
            var globalApplicationMutexName = "Global\\Galtarix.QUANODOR.ApplicationMutex." + instanceName;
            // firstApplicationInstance is true only when this call created the mutex.
            _serviceAppMutex = new Mutex(true, globalApplicationMutexName, out var firstApplicationInstance);
            if (firstApplicationInstance == false)
            {
                //Found an instance of the service in memory so new instance of service should not be started.
                if (runningAsConsole)
                {
                    Console.WriteLine(QuanodorService_lng.ServiceAlreadyRunning);
                    Console.WriteLine("Press a key and enter to exit...");
                    Console.Read();
                    return;
                }
                EventLog.WriteEntry("Galtarix Search and Matching Server", QuanodorService_lng.ServiceAlreadyRunning,
                    EventLogEntryType.Error);
                throw new Exception(QuanodorService_lng.ServiceAlreadyRunning);
            }
            if (runningAsConsole)
            {
                try
                {    
                    using var service = new QuanodorService();
                    Console.WriteLine("Service starts");
                    // When the host fails to start, the using declaration still disposes the
                    // service as the block is left.
                    if (service.CreateServiceHost(configSettings))
                    {
                        Console.WriteLine("Service is running. Press a key to stop service");
                        Console.Read();
                        Console.WriteLine("Service stops");
                        service.Stop();
                        Console.WriteLine("Service is stopped.");
                    }
                    else
                    {
                        Console.WriteLine("Service is not started! check EventLog for further information");
                        Console.Read();
                    }
                }
                catch (Exception exception)
                {
                    Console.WriteLine(exception.Message);
                    Console.WriteLine("Press a key and enter to quit...");
                    Console.Read();
                }
            }
            else
            {
                try
                {
                    var servicesToRun = new ServiceBase[]
                    {
                        new QuanodorService()
                    };
                    // Blocks until the service stops; its exceptions go to the same event source
                    // as the duplicate-instance message.
                    ServiceBase.Run(servicesToRun);
                }
                catch (Exception exception)
                {
                    EventLog.WriteEntry("Galtarix Search and Matching Server", exception.Message);
                }
            }
        }
    }
}
