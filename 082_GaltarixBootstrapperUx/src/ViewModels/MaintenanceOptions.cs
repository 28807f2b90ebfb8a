/*
 * Lists the maintenance choices: modify, repair or uninstall.
 */
namespace Galtarix.Bootstrapper.Ux.ViewModels
{
    public enum MaintenanceOptions
    {
        Modify,
        Repair,
        Uninstall
    }
}
