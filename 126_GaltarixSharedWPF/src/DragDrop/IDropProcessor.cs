using System.Windows;
using System.Windows.Documents;

namespace Galtarix.Shared.WPF.DragDrop
{
  /// <summary>
  /// Decides whether and how data may be dropped, shows where, and carries out the drop.
  /// </summary>
  public interface IDropProcessor
  {
    DropAdorner GetDropAdorner(IDropData data, AdornerLayer adornerLayer);

    bool IsDropAllowed(IDropData data);

    string GetDropTargetName(IDropData data);

    DragDropEffects GetDropDefaultOperation(IDropData data);

    DragDropEffects GetDropAllowedOperation(IDropData data);

    void Drop(IDropData data);

    string GetAdornerMessage(DragDropEffects operation, IDropData data);
  }
}
