namespace Galtarix.ProjectBuilder.Core.Services
{
    public class CommandLineArgumentsService : ICommandLineArgumentsService
    {
        public string FriendlyName => "Command line arguments";

        public bool DisableConnectionCheck { get; set; }

        /// <summary>The absolute path of the project file, or null when none was given.</summary>
        public string ProjectFilePath { get; set; }

        public bool IsDebugMode { get; set; }
    }
}
