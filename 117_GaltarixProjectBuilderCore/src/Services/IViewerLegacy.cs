namespace Galtarix.ProjectBuilder.Core.Services
{
    using Galtarix.Locator;
    using Galtarix.Shared.WPF.Services;

    /// <summary>
    /// The designer's document viewer as the locator dialogs know it: the viewer that they highlight
    /// in, its window, and the viewer control that tells them of page and document navigation.
    /// </summary>
    public interface IViewerLegacy : IDocumentViewer, IDocumentViewerProperties, IViewerControl, IService
    {
    }
}
