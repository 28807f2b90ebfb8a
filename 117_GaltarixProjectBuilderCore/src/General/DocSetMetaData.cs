namespace Galtarix.ProjectBuilder.Core.General
{
    /// <summary>
    /// An entry of the list of recently used document sets.
    /// </summary>
    public class DocSetMetaData
    {
    }
}
