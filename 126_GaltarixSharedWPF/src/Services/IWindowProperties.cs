namespace Galtarix.Shared.WPF.Services
{
    /// <summary>
    /// A view that hands out its window (as an owner of the dialogs that it opens).
    /// </summary>
    public interface IWindowProperties
    {
        object GetWindow();
    }
}
