namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    /// <summary>
    /// A field group of a class: the fields that it groups are its children.
    /// </summary>
    public class FieldGroup : Container
    {
        public FieldGroup(string name)
            : base(name)
        {
        }
    }
}
