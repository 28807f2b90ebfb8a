/*
 * Wraps a native list of text highlight items. AddHighlightItem adds one item from an offset,
 * length, relevance and class id, ClearItems empties the list, and indexed getters read length,
 * relevance and class id back.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("630F6C89-E18D-4272-BA87-40D566709895")]
    public class CscTextHighlightingClass : ICscTextHighlighting, CscTextHighlighting
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(110)]
        public virtual extern void ClearItems();
        /// <summary>
        /// The four ints carry no In or MarshalAs attributes. Because int is blittable, each one is
        /// passed by value as a 32-bit integer.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(111)]
        public virtual extern void AddHighlightItem(int Offset, int Length, int Relevance, int ClassID);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(113)]
        public virtual extern int get_ItemLength([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(114)]
        public virtual extern int get_ItemRelevance([In] int Index);

        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(115)]
        public virtual extern int get_ItemClassId([In] int Index);
    }
}
