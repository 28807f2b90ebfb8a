/*
 * A field node like SimpleField: the class field constructor leaves Folder null, and the folder
 * field constructor leaves Class null.
 */
namespace Galtarix.ProjectBuilder.Core.ProjectTree
{
    using Galtarix.Cascade.Project;

    public class TableField : BaseField, ITableField
    {
        public TableField(CscFieldDef cscFieldDef)
            : base(cscFieldDef)
        {
        }

        public TableField(CscFolderFieldDef cscFolderFieldDef)
            : base(cscFolderFieldDef)
        {
        }
    }
}
