/*
 * Default drag policy: every drag is allowed, and both copy and move are offered for it.
 */
using System.Windows;

namespace Galtarix.Shared.WPF.DragDrop
{
  public class DragProcessor: IDragProcessor
  {
    public virtual bool IsDragAllowed(IDropData data)
    {
      return true;
    }

    public virtual DragDropEffects GetDragAllowedOperation(IDropData data)
    {
      return DragDropEffects.Copy | DragDropEffects.Move;
    }
  }
}
