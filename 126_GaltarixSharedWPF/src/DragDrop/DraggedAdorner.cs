/*
 * Shows a drag preview as an adorner. A ContentPresenter renders the given template over a
 * DataContainer, whose Title and Operation are filled in by UpdateAdorner. SetPosition moves the
 * preview by adding a translation after the layer's own transform. The adorner joins its layer
 * when it is constructed and leaves only through Detach.
 */
using System.Collections.Generic;
using System.Linq.Expressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;

namespace Galtarix.Shared.WPF.DragDrop
{
  public class DraggedAdorner : Adorner
  {
    private readonly AdornerLayer _adornerLayer;
    private readonly ContentPresenter _contentPresenter;
    private double _left;
    private double _top;

    internal DraggedAdorner(DataTemplate dragTemplate, UIElement adornedElement, AdornerLayer adornerLayer) : base(adornedElement)
    {
      _adornerLayer = adornerLayer;

      // The content starts with an empty title, so the template has an object to bind to before
      // the first UpdateAdorner call.
      _contentPresenter = new ContentPresenter
      {
        Content = new DataContainer{ Title= string.Empty },
        ContentTemplate = dragTemplate
      };

      _adornerLayer.Add(this);
    }

    public string AdornerMessage { get; set; }

    public DragDropEffects Operation { get; set; }

    /// <summary>
    /// The presenter is the only visual child, so GetVisualChild ignores the index.
    /// </summary>
    protected override int VisualChildrenCount
    {
      get
      {
        return 1;
      }
    }

    internal ContentPresenter ContentPresenter
    {
      get
      {
        return _contentPresenter;
      }
    }

    protected override Size ArrangeOverride(Size finalSize)
    {
      _contentPresenter.Arrange(new Rect(finalSize));
      return finalSize;
    }

    public void Detach()
    {
      _adornerLayer.Remove(this);
    }

    /// <summary>
    /// The base transform is applied first and the stored offset after it. So SetPosition(10, 20)
    /// shifts the preview 10 right and 20 down from where the layer would place it.
    /// </summary>
    public override GeneralTransform GetDesiredTransform(GeneralTransform transform)
    {
      var result = new GeneralTransformGroup();

      var transforms = new List<GeneralTransform>();

      transforms.Add(base.GetDesiredTransform(transform));

      transforms.Add(new TranslateTransform(_left, _top));

      result.Children = new GeneralTransformCollection(transforms);

      return result;
    }

    protected override Visual GetVisualChild(int index)
    {
      return _contentPresenter;
    }

    protected override Size MeasureOverride(Size constraint)
    {
      // A template that fails to measure gives a zero-size preview, and the exception does not
      // escape layout.
      try
      {
        _contentPresenter.Measure(constraint);
        return _contentPresenter.DesiredSize;
      }
      catch
      {
        return new Size(0, 0);
      }
    }

    public void SetPosition(double left, double top)
    {
      _left = left;
      _top = top;

      // The offset is stored at once. The layer is asked to refresh only if it exists, holds
      // adorners for the element and the presenter has content, and any exception from the refresh
      // is swallowed.
      if (_adornerLayer != null)
        if (_adornerLayer.GetAdorners(AdornedElement) != null)
          if (_contentPresenter.Content != null)
            try
            {
              _adornerLayer.Update(AdornedElement);
            }
            catch
            {

            }
    }

    public void UpdateAdorner()
    {
      ((DataContainer)_contentPresenter.Content).Title = AdornerMessage;
      ((DataContainer)_contentPresenter.Content).Operation = Operation;

      // A null or empty message hides the preview but keeps it in the layer.
      Visibility = string.IsNullOrEmpty(AdornerMessage) ? Visibility.Hidden : Visibility.Visible;
    }

    /// <summary>
    /// Holds the values the drag template shows, read and written through the base class's
    /// expression-keyed GetValue and SetValue.
    /// </summary>
    public class DataContainer : Notifier
    {
      public string Title
      {
        get
        {
          return GetValue(() => Title);
        }
        set
        {
          SetValue(() => Title, value);
        }
      }

      public DragDropEffects Operation
      {
        get
        {
          return GetValue(() => Operation);
        }
        set
        {
          SetValue(() => Operation, value);
        }
      }
    }
  }
}
