/*
 * Parses the command-line switches and lets only one instance run on the machine, using a named
 * mutex. It then runs the server browsing either on the console or under the Windows service
 * control manager. Switches match without regard to case. "/?" or any unknown switch prints the
 * help and returns before the mutex is created. The debug flag goes to ServerBrowsing before
 * either mode starts, and test mode calls Start and Stop directly around key presses.
 */
using System;
using System.ServiceProcess;
using System.Threading;

namespace Galtarix.QUANODOR.ServerBrowserService
{
    static class Program
    {
        /// <summary>
        /// Kept in a static field so the mutex object stays referenced for the whole run of Main.
        /// </summary>
        static Mutex m_ServiceAppMutex;

        static void PrintParamHelp()
        {
            Console.WriteLine("Parameter help for Galtarix Search and Matching Server");
            Console.WriteLine("Galtarix.QUANODOR.ServerBrowserService.exe [/?] [/t] ");
            Console.WriteLine("");
            Console.WriteLine("/?");
            Console.WriteLine("    Shows this help.");
            Console.WriteLine("/t or /testmode");
            Console.WriteLine("    Runs the program in application mode instead of service mode.");
            Console.WriteLine("/d or /debug");
            Console.WriteLine("    Prints debug output on the console.");
        }

        static void Main(string[] args)
        {
            // Process parameters
            bool bTestMode = false;
            bool bDebug = false;
            for (int iNr = 0; iNr < args.Length; ++iNr)
            {
                // For example, "/T" and "/DEBUG" are accepted because each argument is lowered
                // before matching.
                switch (args[iNr].ToLower())
                {
                    case "/?":
                        PrintParamHelp();
                        return;
                    case "/t":
                    case "/testmode":
                        bTestMode = true;
                        break;
                    case "/d":
                    case "/debug":
                        bDebug = true;
                        break;
                    default:
                        Console.WriteLine("Incorrect parameter used: " + args[iNr]);
                        PrintParamHelp();
                        return;
                }
            }
           
            // Start application
            try
            {
                Boolean bAppCreated = false;
                const string sAppMutexName = "Global\\Galtarix.QUANODOR.ServerBrowser";
                // With initiallyOwned true, bAppCreated comes back false when another process
                // already created a mutex of this name. The "Global\" prefix makes the name shared
                // across sessions.
                m_ServiceAppMutex = new Mutex(true, sAppMutexName, out bAppCreated);
                if (bAppCreated == false)
                {
                    string sText = string.Format("Galtarix.QUANODOR.ServerBrowserService.exe is already running. The application cannot be started twice.");
                    Console.WriteLine(sText);
                    // In test mode a second instance just returns. In service mode the exception
                    // goes out of Main through the rethrow below.
                    if (bTestMode == true)
                    {
                        return;
                    }
                    throw new Exception(sText);
                }
            }
            catch (Exception)
            {
                throw;
            }
            try
            {
                // Set before starting, so Start passes the flag on to the BroadcastListener.
                ServerBrowsing.Debug = bDebug;
                if (bTestMode == true)
                {
                    // Run in application mode
                    Console.WriteLine("Service starts");
                    ServerBrowsing.Start();
                    Console.WriteLine("Service is running. Press a key to stop service");
                    // Blocks until console input arrives, which keeps the listener running.
                    Console.Read();
                    Console.WriteLine("Service stops");
                    ServerBrowsing.Stop();
                    Console.WriteLine("Service is stopped... Press a key to quit...");
                    Console.Read();
                }
                else
                {
                    // Run as Windows Service
                    ServiceBase[] ServicesToRun = new ServiceBase[] 
                    { new ServerBrowserService() };
                    ServiceBase.Run(ServicesToRun);
                }
            }
            catch (Exception ex)
            {
                // Any exception from starting or running is printed, then input is awaited so the
                // message stays visible.
                Console.WriteLine(ex.Message);
                Console.Read();
            }
        }
    }
}
