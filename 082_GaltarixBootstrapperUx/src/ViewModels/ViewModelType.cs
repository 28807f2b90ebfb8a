/*
 * Names each screen the UI can show, from start through finish, errors and upgrade warnings.
 */
namespace Galtarix.Bootstrapper.Ux.ViewModels
{
    public enum ViewModelType
    {
        Start,
        InstallOptions,
        Maintenance,
        Progress,
        Finish,
        Error,
        Uninstall,
        Repair,
        InstallationConfirmation,
        UpgradeWarning
    }
}
