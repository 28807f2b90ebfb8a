using System.Runtime.CompilerServices;

namespace Galtarix.Cascade.XDoc
{
    /// <summary>
    /// The indexed properties of the wrappers under the names that a type library import gives them for Visual Basic
    /// (Exists(name), ItemByName(name)), for callers with Option Strict On; the C# declarations hold them as get_
    /// methods.
    /// </summary>
    public static class IndexedPropertyNames
    {
        public static bool Exists(this CscXDocFields fields, string Name) => fields.get_Exists(Name);

        public static CscXDocField ItemByName(this CscXDocFields fields, string Name) => fields.get_ItemByName(Name);

        public static CscXDocField ItemByIndex(this CscXDocFields fields, int Index) => fields.get_ItemByIndex(Index);
    }
}
