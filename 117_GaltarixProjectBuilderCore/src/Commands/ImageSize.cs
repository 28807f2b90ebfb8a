namespace Galtarix.ProjectBuilder.Core.Commands
{
    /// <summary>
    /// The size in which a command of the designer's ribbon shows its image.
    /// </summary>
    public enum ImageSize
    {
        Small,
        Medium,
        Large
    }
}
