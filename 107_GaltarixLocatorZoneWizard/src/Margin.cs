namespace Galtarix.Locator.ZoneWizard
{
  /// <summary>
  /// Represents the horizontal and vertical margins.
  /// </summary>
  public sealed class Margin
  {
    /// <summary>
    /// Initializes a new instance of the <see cref="Margin"/> class.
    /// </summary>
    public Margin()
    {
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="Margin"/> class.
    /// </summary>
    /// <param name="horizontalMargin">The horizontal margin.</param>
    /// <param name="verticalMargin">The vertical margin.</param>
    public Margin(double horizontalMargin, double verticalMargin)
    {
      // Values are stored unchecked, so zero or negative margins are kept as given. The
      // parameterless constructor leaves both at 0.
      Horizontal = horizontalMargin;
      Vertical = verticalMargin;
    }

    /// <summary>
    /// Gets or sets the horizontal margin.
    /// </summary>
    /// <value>The horizontal margin.</value>
    public double Horizontal { get; set; }

    /// <summary>
    /// Gets or sets the vertical margin.
    /// </summary>
    /// <value>The vertical margin.</value>
    public double Vertical { get; set; }
  }
}
