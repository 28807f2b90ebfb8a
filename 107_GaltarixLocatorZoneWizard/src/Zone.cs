namespace Galtarix.Locator.ZoneWizard
{
  using System;
  using Galtarix.Shared.WPF.Classes;

  /// <summary>
  /// Represents a zone within an image.
  /// </summary>
  public class Zone : Rectangle
  {
    /// <summary>
    /// Calculates the overlap between this zone and another one.
    /// </summary>
    /// <param name="other">Another zone.</param>
    /// <returns>The overlap up to 1.0 for full overlap.</returns>
    public double Overlap(Zone other)
    {
      // Rect is a struct, so the Intersect call below changes only this copy, not the zone.
      var myRect = Rect;

      // Rectangles that only touch at an edge count as intersecting here; the near-zero area check
      // below returns 0 for them.
      if (myRect.IntersectsWith(other.Rect) == false)
      {
        return 0;
      }

      myRect.Intersect(other.Rect);
      double intersect = myRect.Width * myRect.Height;

      if (intersect < 0.000001) // assume it is rounding errors causing this and nothing is there really
      {
        return 0;
      }

      double rectSize = Rect.Width * Rect.Height;
      double otherSize = other.Rect.Width * other.Rect.Height;

      // Dividing by the smaller area makes a zone fully inside a larger one score 1.0. Example:
      // 10x10 inside 20x20 gives 100 / 100 = 1.0. Two 10x10 zones offset by 5 horizontally give 50
      // / 100 = 0.5.
      return (intersect / Math.Min(rectSize, otherSize));
    }

    /// <summary>
    /// Gets or sets the type of the zone.
    /// </summary>
    /// <value>The type of the zone.</value>
    public ZoneType ZoneType
    {
      get { return _zoneType; }
      set
      {
        // Assigning the current value raises no change notification.
        if (_zoneType == value)
        {
          return;
        }

        _zoneType = value;
        OnPropertyChanged(() => ZoneType);
      }
    }

    /// <summary>
    /// Gets or sets the state of the zone.
    /// </summary>
    /// <value>The state of the zone.</value>
    public ZoneState ZoneState
    {
      get { return _zoneState; }

      set
      {
        if (_zoneState == value)
        {
          return;
        }

        _zoneState = value;
        OnPropertyChanged(() => ZoneState);
      }
    }

    #region Private members
    private ZoneType _zoneType;
    private ZoneState _zoneState;
    #endregion

    /// <summary>
    /// Gets or sets the label of the zone, which is either the zone type if not set or can also be user defined.
    /// </summary>
    /// <value>The label.</value>
    public string Label { get; set; }

    /// <summary>
    /// Gets or sets the unique ID of this zone.
    /// </summary>
    public int Id { get; set; }

    /// <summary>
    /// Gets or sets the pageIndex for scaling the zones
    /// </summary>
    public int PageIndex { get; set; }

    /// <summary>
    /// Gets or sets the original coordinates of the zones
    /// </summary>
    public System.Windows.Rect OriginalCoordinates { get; set; }
  }
}
