namespace Galtarix.ProjectBuilder.Core.Services
{
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// What the designer was started with (CommandLineArgumentsInterpreter.Interpret).
    /// </summary>
    public interface ICommandLineArgumentsService : IService
    {
        bool DisableConnectionCheck { get; set; }

        string ProjectFilePath { get; set; }

        bool IsDebugMode { get; set; }
    }
}
