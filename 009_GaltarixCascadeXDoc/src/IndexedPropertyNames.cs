using System.Runtime.CompilerServices;

namespace Galtarix.Cascade.XDoc
{
    /// <summary>
    /// The indexed properties of the wrappers under the names that a type library import gives them for Visual Basic
    /// (ItemByIndex(index)), for callers with Option Strict On; the C# declarations hold them as get_
    /// methods.
    /// </summary>
    public static class IndexedPropertyNames
    {
        public static CscXDocField ItemByIndex(this CscXDocFields fields, int Index) => fields.get_ItemByIndex(Index);
    }
}
