/*
 * Tracks one chained package by id, with its current state, the state the UX requested, and the
 * state and action planned for it.
 */
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.StateInfo
{
    public class Package
    {
        public string PackageId { get; set; }

        public RequestState PlannedState { get; set; }

        public RequestState UxRequestedState { get; set; }

        public Microsoft.Tools.WindowsInstallerXml.Bootstrapper.PackageState CurrentState { get; set; }

        public ActionState PlannedAction { get; set; }
    }
}
