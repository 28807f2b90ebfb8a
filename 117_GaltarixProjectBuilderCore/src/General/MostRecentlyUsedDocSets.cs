namespace Galtarix.ProjectBuilder.Core.General
{
    /// <summary>
    /// The recently used document sets, as the designer keeps them.
    /// </summary>
    public class MostRecentlyUsedDocSets
    {
    }
}
