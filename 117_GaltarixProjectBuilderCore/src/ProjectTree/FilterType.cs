namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// How the project tree shows a node's children: in their groups, flat (the groups left out),
    /// or a class's or folder's header shrunk to its own children or expanded again.
    /// </summary>
    public enum FilterType
    {
        Group,
        Flat,
        Shrink,
        Expand
    }
}
