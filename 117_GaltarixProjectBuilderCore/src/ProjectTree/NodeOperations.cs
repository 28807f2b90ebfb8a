namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// Searches of the project tree.
    /// </summary>
    public static class NodeOperations
    {
        /// <summary>
        /// The nearest node of type T above the node (the node itself first where includeSelf is true); null where
        /// there is none.
        /// </summary>
        public static T Find<T>(INode node, bool includeSelf) where T : class, INode
        {
            for (var current = includeSelf ? node : node?.Parent; current != null; current = current.Parent)
            {
                if (current is T)
                {
                    return (T)current;
                }
            }

            return null;
        }
    }
}
