using System.Runtime.CompilerServices;

namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// The indexed properties of the wrappers under the names that a type library import gives them for Visual Basic
    /// (ClassByName(name), FolderByLevel(level)); the C# declarations hold them as get_ methods, which Visual Basic
    /// callers would otherwise reach only late bound (and a COM object here takes no late-bound calls).
    /// </summary>
    public static class IndexedPropertyNames
    {
        public static CscClass ClassByName(this CscProject project, string ExtractionClass) => project.get_ClassByName(ExtractionClass);

        public static CscFolderDef FolderByLevel(this CscProject project, int Level) => project.get_FolderByLevel(Level);
    }
}
