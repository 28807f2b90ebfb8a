/*
 * Turns raw command-line strings into a command-line arguments service object. Interpret sends
 * each string through InterpretArgument, which returns a key/value tuple, and a switch copies
 * recognised keys onto the service. Switches match the prefix plus the switch name exactly,
 * ignoring case. A project path is any string that ends with the project extension, does not start
 * with the prefix, and names an existing file.
 */
namespace Galtarix.ProjectBuilder.Core.Classes.General
{
    using System;
    using System.IO;
    using System.Linq;
    using Services;
    using Transformation.Shared.FileExtensions;

    /// <summary>
    /// Parses the passed command line a rguments and provides the appropriate values.
    /// </summary>
    public class CommandLineArgumentsInterpreter
    {
        /// <summary>
        /// Command line arg prefix
        /// </summary>
        public const string COMMAND_LINE_ARGUMENT_PREFIX = "/";

        /// <summary>
        /// Prepares new CommandLineArgumentsService parameters object and setups its parameters based on the passed command line arguments.
        /// </summary>
        /// <param name="commandLineArgs">The command line args.</param>
        /// <returns>ICommandLineArgumentsService object containing the setup parameters</returns>
        public static ICommandLineArgumentsService Interpret(string[] commandLineArgs)
        {
            var commandLineArgsService = new CommandLineArgumentsService();
            // Arguments are applied in order, so a later one overwrites an earlier one with the
            // same key. For example, with two project paths the last one wins. Unrecognised
            // arguments carry a null key, match no case and are skipped.
            foreach (var commandLineArg in commandLineArgs.Select(InterpretArgument))
            {
                switch (commandLineArg.Item1)
                {
                    case "DisableConnectionCheck":
                        // The cast cannot fail because InterpretArgument pairs this key only with
                        // the boolean true.
                        commandLineArgsService.DisableConnectionCheck = (bool)commandLineArg.Item2;
                        break;
                    case "ProjectPath":
                        commandLineArgsService.ProjectFilePath = (string)commandLineArg.Item2;
                        break;
                    case "Debug":
                        commandLineArgsService.IsDebugMode = (bool)commandLineArg.Item2;
                        break;
                }
            }
            return commandLineArgsService;
        }

        /// <summary>
        /// Interprets the argument.
        /// </summary>
        /// <param name="commandLineArg">The command line arg.</param>
        /// <returns></returns>
        public static Tuple<string, object> InterpretArgument(string commandLineArg)
        {
            if (IsDisableConnectionCheckParameter(commandLineArg))
            {
                return new Tuple<string, object>("DisableConnectionCheck", true);
            }
            // The path is resolved against the current directory. If the file does not exist, or
            // GetFullPath throws and the exception is swallowed, the string falls through to the
            // remaining checks.
            if (IsProjectPathParameter(commandLineArg))
            {
                try
                {
                    string absolutePath = Path.GetFullPath(commandLineArg);
                    if (File.Exists(absolutePath))
                    {
                        return new Tuple<string, object>("ProjectPath", absolutePath);
                    }
                }
                catch (Exception)
                {
                }
            }
            if (IsDebugModeParameter(commandLineArg))
            {
                return new Tuple<string, object>("Debug", true);
            }
            // A null key marks an unrecognised argument, which Interpret ignores.
            return new Tuple<string, object>(null, null);
        }

        private static bool IsDebugModeParameter(string commandLineArg)
        {
            return CheckForCommandLineArgument("Debug", commandLineArg);
        }

        private static bool IsDisableConnectionCheckParameter(string commandLineArg)
        {
            return CheckForCommandLineArgument("DisableConnectionCheck", commandLineArg);
        }

        private static bool CheckForCommandLineArgument(string parameterKey, string commandLineArg)
        {
            // The whole string is compared. So "/debug" matches "Debug", but "/Debug:true" or
            // "Debug" without the prefix does not.
            return
                String.Compare(
                    COMMAND_LINE_ARGUMENT_PREFIX + parameterKey,
                    commandLineArg,
                    StringComparison.InvariantCultureIgnoreCase) == 0;
        }

        private static bool IsProjectPathParameter(string commandLineArg)
        {
            // The extension check is case-sensitive, unlike the switch checks.
            return commandLineArg.EndsWith(FileExtension.Project.Default)
                   && !commandLineArg.StartsWith(COMMAND_LINE_ARGUMENT_PREFIX);
        }
    }
}
