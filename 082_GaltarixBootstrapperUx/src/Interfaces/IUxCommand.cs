/*
 * Exposes the launch context as read-only values: the display mode, the launch action, the resume,
 * restart and relation types, and the raw command-line arguments.
 */
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.Interfaces
{
    public interface IUxCommand
    {
        Display Display { get; }
        LaunchAction LaunchAction { get; }
        ResumeType ResumeType { get; }
        Restart RestartType { get; }
        RelationType RelationType { get; }
        string[] CommandLineArgs { get; }
    }
}
