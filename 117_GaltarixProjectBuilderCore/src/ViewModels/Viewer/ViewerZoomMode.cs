namespace Galtarix.ProjectBuilder.Core.ViewModels.Viewer
{
    /// <summary>
    /// Defines the various zoom modes selectable by the user.
    /// </summary>
    public enum ViewerZoomMode { BestFit, FitToWidth, FitToHeight, Custom }
}
