using Infragistics.Windows.DockManager;

namespace Galtarix.ProjectBuilder.DockManager
{
    /// <summary>
    /// A pane of the designer's main window (the viewer, the documents, the benchmarks, ...).
    /// </summary>
    public class GaltarixContentPane : ContentPane
    {
    }
}
