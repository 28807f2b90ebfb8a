using System.Windows;

namespace Galtarix.Shared.WPF.DragDrop
{
  /// <summary>
  /// Decides whether and how data may be dragged.
  /// </summary>
  public interface IDragProcessor
  {
    bool IsDragAllowed(IDropData data);

    DragDropEffects GetDragAllowedOperation(IDropData data);
  }
}
