/*
 * Bit flags naming kinds of file operation, so several can be OR-combined into one value.
 */
using System;

namespace Galtarix.Transformation
{
    [Flags]
    public enum FileOperation {
        /// <summary>
        /// Each shift doubles the last value (Copy=1, Move=2, Delete=4 … Taxonomy_save=2048), so no
        /// two members share a bit.
        /// </summary>
        Copy = 1,
        Move = Copy << 1,
        Delete = Move << 1,
        Remove = Delete << 1,
        Save = Remove << 1,
        Add = Save << 1,
        Sort = Add << 1,
        Parse = Sort << 1,
        /// <summary>
        /// Undefined is a real bit (256), not zero, so default value 0 matches no member.
        /// </summary>
        Undefined = Parse << 1,
        Taxonomy_xdcexport = Undefined << 1,
        Taxonomy_ollsamplesmigration = Taxonomy_xdcexport << 1,
        Taxonomy_save = Taxonomy_ollsamplesmigration << 1
    }
}
