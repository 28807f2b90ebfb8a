/*
 * A field node over either a class field or a folder field definition; the constructor used
 * decides whether BaseField's Class or Folder is null.
 */
namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    public class SimpleField : BaseField, ISimpleField
    {
        public SimpleField(CscFieldDef cscFieldDef)
            : base(cscFieldDef)
        {
        }

        public SimpleField(CscFolderFieldDef cscFolderFieldDef)
            : base(cscFolderFieldDef)
        {
        }
    }
}
