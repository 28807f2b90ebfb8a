namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// The container node of the Classes of a class or folder.
    /// </summary>
    public class Classes : Container, IClasses
    {
        public Classes(string name)
            : base(name)
        {
        }
    }
}
