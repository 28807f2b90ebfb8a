using System;
using System.Runtime.CompilerServices;

namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// The indexed properties of the wrappers under the names that a type library import gives them for Visual Basic
    /// (FolderByLevel(level), FolderByName(name)); the C# declarations hold them as get_ methods, which Visual Basic
    /// callers would otherwise reach only late bound (and a COM object here takes no late-bound calls). A property that
    /// the callers also set (ViewLearnsetPath(i) = path) gives an IndexedProperty, whose default member reads and
    /// writes through the get_/set_ pair.
    /// </summary>
    public static class IndexedPropertyNames
    {
        public static CscFolderDef FolderByLevel(this CscProject project, int Level) => project.get_FolderByLevel(Level);

        public static CscFolderDef FolderByName(this ICscProject project, string FolderName) => project.get_FolderByName(FolderName);

        public static IndexedProperty<int, string> ViewLearnsetPath(this ICscProject project) =>
            new IndexedProperty<int, string>(project.get_ViewLearnsetPath, project.set_ViewLearnsetPath);

        public static IndexedProperty<int, string> ViewLearnsetSharedView(this ICscProject project) =>
            new IndexedProperty<int, string>(project.get_ViewLearnsetSharedView, project.set_ViewLearnsetSharedView);

        public static IndexedProperty<int, CscViewLearnsetManagement> ViewLearnsetManagement(this ICscProject project) =>
            new IndexedProperty<int, CscViewLearnsetManagement>(project.get_ViewLearnsetManagement, project.set_ViewLearnsetManagement);

        public static IndexedProperty<int, string> ViewFDSXmlPath(this ICscProject project) =>
            new IndexedProperty<int, string>(project.get_ViewFDSXmlPath, project.set_ViewFDSXmlPath);

        public static IndexedProperty<string, bool> ColumnConfirm(this ICscFieldDef field) =>
            new IndexedProperty<string, bool>(field.get_ColumnConfirm, field.set_ColumnConfirm);

        public static IndexedProperty<string, bool> ColumnAlwaysValid(this ICscFieldDef field) =>
            new IndexedProperty<string, bool>(field.get_ColumnAlwaysValid, field.set_ColumnAlwaysValid);

        public static bool ColumnRereadProfileIdExists(this ICscFieldDef field, string ColName) => field.get_ColumnRereadProfileIdExists(ColName);

        public static bool SubFieldNameExists(this ICscLocatorDef locator, string FieldName) => locator.get_SubFieldNameExists(FieldName);

        public static string DependentFieldName(this ICscValidationRule rule, int Index) => rule.get_DependentFieldName(Index);

        public static IndexedProperty<int, bool> IsTableColumn(this ICscValidationRule rule) =>
            new IndexedProperty<int, bool>(rule.get_IsTableColumn, rule.set_IsTableColumn);

        public static IndexedProperty<int, bool> IsTableSumField(this ICscValidationRule rule) =>
            new IndexedProperty<int, bool>(rule.get_IsTableSumField, rule.set_IsTableSumField);

        public static CscSubMenu ItemByKey(this ICscSubMenus menus, string Key) => menus.get_ItemByKey(Key);
    }

    /// <summary>An indexed property of a wrapper object: its default member reads and writes the value of an index.</summary>
    public sealed class IndexedProperty<TIndex, TValue>
    {
        private readonly Func<TIndex, TValue> get;
        private readonly Action<TIndex, TValue> set;

        public IndexedProperty(Func<TIndex, TValue> get, Action<TIndex, TValue> set)
        {
            this.get = get;
            this.set = set;
        }

        public TValue this[TIndex Index]
        {
            get => get(Index);
            set => set(Index, value);
        }
    }
}
