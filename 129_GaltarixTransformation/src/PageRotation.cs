namespace Galtarix.Transformation
{
    /// <summary>
    /// The rotation of a page, in steps of a quarter turn clockwise.
    /// </summary>
    public enum PageRotation
    {
        None = 0,
        Right90 = 1,
        Rotate180 = 2,
        Left90 = 3
    }
}
