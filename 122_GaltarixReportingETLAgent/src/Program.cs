/*
 * Runs the agent as a Windows service, or, when the first argument is DEBUG in any letter case,
 * runs it in the console by calling StartMeUp and then blocking the main thread forever. Any other
 * non-empty first argument becomes the service name.
 */
using System;
using System.ServiceProcess;
using Galtarix.Reporting.ETLAgent.Logging;

namespace Galtarix.Reporting.ETLAgent
{
    static class Program
    {
        static void Main(string[] args)
        {
            if (args != null && args.Length > 0)
            {
                if (args[0].ToUpper() == "DEBUG")
                {
                    ETLAgent debugEtlAgent = new ETLAgent();
                    debugEtlAgent.StartMeUp();

                    // Keeps the process alive after StartMeUp returns, because nothing else holds
                    // the main thread in console mode.
                    System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);
                }
                else
                {
                    ETLAgent agent = new ETLAgent();
                    agent.CanPauseAndContinue = false;

                    if (!String.IsNullOrEmpty(args[0]))
                    {
                        agent.ServiceName = args[0];
                    }

                    ServiceBase[] serviceBase = { agent };
                    ServiceBase.Run(serviceBase);
                }
            }
            else
            {

                ETLAgent agent = new ETLAgent();
                agent.CanPauseAndContinue = false;

                ServiceBase[] serviceBase = { agent };
                ServiceBase.Run(serviceBase);
            }
        }
    }
}
