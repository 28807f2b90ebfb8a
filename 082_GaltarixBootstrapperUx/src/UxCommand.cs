/*
 * Adapts the Burn Command to IUxCommand through read-only properties. Each property reads the
 * wrapped command on every access, so CommandLineArgs calls GetCommandLineArgs again each time it
 * is read.
 */
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;
using Galtarix.Bootstrapper.Ux.Interfaces;

namespace Galtarix.Bootstrapper.Ux
{
    public class UxCommand : IUxCommand
    {
        private readonly Command _command;

        public UxCommand(Command bootstrapperCommand)
        {
            _command = bootstrapperCommand;
        }

        public Display Display { get { return _command.Display; } }
        public LaunchAction LaunchAction { get { return _command.Action; } }
        public ResumeType ResumeType { get { return _command.Resume; } }
        public Restart RestartType { get { return _command.Restart; } }
        public RelationType RelationType { get { return _command.Relation; } }
        public string[] CommandLineArgs { get { return _command.GetCommandLineArgs(); } }
    }
}
