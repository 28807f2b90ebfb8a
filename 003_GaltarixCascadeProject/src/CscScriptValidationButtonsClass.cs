/*
 * Declares a COM class whose CLSID is the GUID in its attributes, for a collection of buttons. Its
 * extern members carry no managed body, so the runtime passes each call to the COM object behind
 * the class. Callers can ask whether a name exists, fetch a button by that name, or fetch one by
 * position.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), ComImport, Guid("97FDB0E9-7A0D-4401-9187-6E24641776C7"), TypeLibType((short) 2)]
    public class CscScriptValidationButtonsClass : ICscScriptValidationButtons, CscScriptValidationButtons
    {
        /// <summary>
        /// Getter of an indexed property. The name is marshalled as a BSTR, and the result comes
        /// back as a bool.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        public virtual extern bool get_ItemExists([MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Returns the button as its COM interface. The component decides what an unknown name
        /// yields.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationButton get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// The index crosses as a plain 32-bit integer, and no managed code checks its range.
        /// </summary>
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscScriptValidationButton get_ItemByIndex([In] int Index);
    }
}
