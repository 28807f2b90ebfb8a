/*
 * Exposes a COM page object to managed code as a creatable class whose methods have no managed
 * body. Each extern InternalCall member is dispatched by the runtime to the COM object created
 * from the class GUID. Image objects pass in and out as interface pointers, and file names cross
 * as BSTR strings. Each DispId fixes the member for late-bound calls, and because no class
 * interface is generated the members are reached through the implemented interfaces.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, Guid("B84BAFA9-73E6-47D8-BFA5-BADC8F520243"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
public partial class CscCDocPageClass : ICscCDocPage, CscCDocPage
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(8)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern ICscImage GetImage();
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(9)]
    public virtual extern void UnloadImage();
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(12)]
    public virtual extern void Rotate([In] CscXDocRotationTypeEnum RType);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(13)]
    public virtual extern void SetImage([In, MarshalAs(UnmanagedType.Interface)] ICscImage pImage);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(15)]
    public virtual extern void SetDisplayImage([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In] int PageIndex);
    /// <summary>
    /// DispId 0x10 is 16, so the ids here run on from the 15 used by SetDisplayImage.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x10)]
    public virtual extern bool HasDisplayImage();
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x11)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern ICscImage GetDisplayImage();
    /// <summary>
    /// The hidden and non-browsable flags keep this member out of type library browsers, but
    /// managed code can still call it through the class.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden | TypeLibFuncFlags.FNonBrowsable)]
    [DispId(0x1d)]
    public virtual extern bool IsLicensePayed([In] int VolumeID);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x1f)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern ICscImage GetBitonalImage([In, MarshalAs(UnmanagedType.Interface)] ICscColorConversion settings);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x23)]
    public virtual extern void UnloadSourceImage();
}
}
