namespace Galtarix.ProjectBuilder.Core.Services
{
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// The designer's message and input boxes.
    /// </summary>
    public interface IDialogService : IBaseDialogService
    {
    }
}
