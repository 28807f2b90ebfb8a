namespace Galtarix.ProjectBuilder.Core.ProjectTree.Extensions
{
    /// <summary>
    /// The class and the folder that a node of the project tree lies in.
    /// </summary>
    public static class NodeExtensions
    {
        /// <summary>The nearest class above the node; null where there is none.</summary>
        public static IClass GetParentClass(this INode node)
        {
            return NodeOperations.Find<IClass>(node, false);
        }

        /// <summary>The nearest folder above the node; null where there is none.</summary>
        public static IFolder GetParentFolder(this INode node)
        {
            return NodeOperations.Find<IFolder>(node, false);
        }
    }
}
