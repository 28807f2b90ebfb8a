namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    /// <summary>
    /// A locator node of a class (the details pane shows its dialog).
    /// </summary>
    public interface ILocator : INode
    {
        CscLocatorDef CscLocatorDef { get; }

        Class Class { get; }
    }
}
