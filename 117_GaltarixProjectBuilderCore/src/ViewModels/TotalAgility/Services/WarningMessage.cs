namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.Services
{
    /// <summary>
    /// A warning raised while a project is imported (IImportProjectService.Warnings).
    /// </summary>
    public class WarningMessage
    {
    }
}
