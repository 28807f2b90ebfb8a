/*
 * Wraps a COM main menu whose one declared member, SetCaptionLocalizations, hands it a
 * CscLocalizations interface pointer, such as one filled with
 * CscLocalizationsClass.AddLocalization, so the caption can carry text per language ID.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("4E9E9E04-9884-44F8-ACF9-2B1D40891333")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public class CscMainMenuClass : ICscMainMenu, CscMainMenu {
        
        [DispId(5)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void SetCaptionLocalizations([In] [MarshalAs(UnmanagedType.Interface)] CscLocalizations pVal);
    }
}
