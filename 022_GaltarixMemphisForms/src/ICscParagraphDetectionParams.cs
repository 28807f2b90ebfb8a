/*
 * Declares a COM dual interface holding three double sensitivity settings, vertical, horizontal
 * and indentation spacing, used for paragraph detection. Each one can be read and written, and
 * every accessor forwards to the native object.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace Galtarix.Memphis.Forms
{
    /// <summary>
    /// The Guid must match the native interface ID. Member order sets the vtable slots, so the
    /// order of the three properties must stay as declared.
    /// </summary>
    [ComImport]
    [Guid("CE0F6BD8-278D-4E36-BE9B-DBF44F562ABF")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible)]
    public interface ICscParagraphDetectionParams
    {
        [DispId(1)]
        double VerticalSpacingSensitivity
        {
            [DispId(1)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get;
            [DispId(1)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set; }

        [DispId(2)]
        double HorizontalSpacingSensitivity
        {
            [DispId(2)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get;
            [DispId(2)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set; }

        [DispId(3)]
        double IndentationSpacingSensitivity
        {
            [DispId(3)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get;
            [DispId(3)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set; }

    }
}
