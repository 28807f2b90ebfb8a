/*
 * Runs an NLP salience server in its own process. It reads the parent process id, pipe name,
 * language and an optional personality from the command line, builds an engine through
 * EngineFactory, and runs it in an NlpServer over a named-pipe channel. Each failure stage exits
 * with its own code: 5 for too few arguments, 6 for a bad parent id, 3 or 2 for engine errors, and
 * 1 for server errors.
 */
using System;
using System.Diagnostics;
using System.Reflection;
using Galtarix.NLP.Interface;
using Galtarix.NLP.Interface.Diagnostics;
using Galtarix.NLP.Salience.Server;

namespace Galtarix.NLP.Salience.Process
{
    public class Program
    {
        private static readonly Logger Logger = Logger.GetCurrentAssemblyLogger();

        /// <summary>
        /// Main entry point for the salience server application
        /// Expected parameters are:
        /// 1. process id of the parent;
        /// 2. name of the communication pipe;
        /// 3. language;
        /// 4. personality (optional)
        /// </summary>
        /// <param name="args">Command line parameters</param>
        public static void Main(string[] args)
        {
            Logger.LogInfo($"{Assembly.GetExecutingAssembly().GetName()} {FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location).ProductVersion}");
            Logger.LogInfo("Command line: " + Environment.CommandLine);

            // Three arguments are required. For example, a single argument gives a length of 1 and
            // exits with code 5.
            if (args.Length < 3)
            {
                Logger.LogError("Wrong number of command line parameters");
                Environment.Exit(5);
            }

            int parentPId;
            if (!int.TryParse(args[0], out parentPId))
            {
                Logger.LogError("Invalid parent process id parameter.");
                Environment.Exit(6);
            }

            string commsPipeName = args[1];
            string language = args[2];
            // Stays empty when only the three required arguments are given.
            string personality = string.Empty;

            if (args.Length >= 4)
            {
                personality = args[3];
            }

            // Set to null so the compiler treats it as assigned, because it does not know that
            // Environment.Exit never returns.
            IEngine engine = null;

            // Attempt to instanciate the NLP engine
            try
            {
                IEngineFactory factory = new EngineFactory();
                engine = factory.Create(personality, language);
            }
            catch (Exception e)
            {
                Logger.LogError("Exception during engine instantiation: " + e.Message);
                LogInnerException(e.InnerException);

                // A missing salience component exits with code 3, and any other instantiation
                // failure exits with code 2.
                Environment.Exit(e is SalienceNotFoundException ? 3 : 2);
            }

            // Attempt to instanciate and run the NLP Server
            try
            {
                ICommunicationChannel channel = new NamedPipeChannel(commsPipeName);
                INlpServer server = new NlpServer(parentPId, engine, channel);
                server.Run();

                // Blocks the main thread indefinitely after Run returns, so the process stays
                // alive until something else ends it.
                System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);
            }
            catch (Exception e)
            {
                Logger.LogError("Exception: " + e.Message);
                LogInnerException(e.InnerException);

                Environment.Exit(1);
            }

            Environment.Exit(0);
        }

        /// <summary>
        /// Logs one line for each level of the inner-exception chain, recursing until it reaches
        /// null.
        /// </summary>
        private static void LogInnerException(Exception innerException)
        {
            if (innerException == null)
            {
                return;
            }

            Logger.LogError("Inner exception: " + innerException.Message);

            LogInnerException(innerException.InnerException);
        }
    }
}
