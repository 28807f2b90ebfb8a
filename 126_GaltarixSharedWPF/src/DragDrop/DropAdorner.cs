/*
 * Base for drop-target adorners: it adorns the target element taken from the data, which must be
 * an IDropData. It joins the layer at once and ignores hit tests, so pointer input reaches the
 * element beneath.
 */
using System.Windows;
using System.Windows.Documents;

namespace Galtarix.Shared.WPF.DragDrop
{
  public abstract class DropAdorner : Adorner
  {
    private readonly AdornerLayer _adornerLayer;

    public bool IsInFirstHalf { get; set; }

    public AdornerLayer AdornerLayer
    {
      get
      {
        return _adornerLayer;
      }
    }
    protected DropAdorner(object data, AdornerLayer adornerLayer)
      : base((UIElement)((IDropData)data).TargetUiElement)
    {
      _adornerLayer = adornerLayer;

      IsHitTestVisible = false;

      _adornerLayer.Add(this);
    }

    public virtual void UpdateAdorner()
    {
    }

    internal void Detach()
    {
      _adornerLayer.Remove(this);
    }
  }
}
