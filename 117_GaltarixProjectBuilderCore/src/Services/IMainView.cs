namespace Galtarix.ProjectBuilder.Core.Services
{
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// The designer's main window, whose data context is the ProjectBuilderViewModel.
    /// </summary>
    public interface IMainView : IService, IWindowProperties
    {
        object GetDataContext();

        /// <summary>Shows the wait cursor over the window, or the normal one again.</summary>
        void SetMouseWaiting(bool waiting);

        bool GetMouseWaiting();

        /// <summary>Where the named pane lies on the screen, in pixels.</summary>
        void GetPaneScreenRectangle(string paneName, out int x, out int y, out int width, out int height);
    }
}
