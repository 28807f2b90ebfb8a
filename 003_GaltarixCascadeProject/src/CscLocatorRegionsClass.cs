/*
 * Wraps a COM list of locator regions, each a named rectangle with unit and page settings, plus
 * one background accessibility setting for the whole list. Regions are added with AddRegion,
 * counted with GetRegionCount and read back by index either as a CscLocatorRegion interface
 * through GetRegion or as separate out values through GetRegion2. Every call is forwarded by the
 * runtime to the COM object.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport()]
    [Guid("1fc2c7ba-af99-44ee-9be0-0a164308b02c")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class CscLocatorRegionsClass : ICscLocatorRegions, CscLocatorRegions {
        
        [DispId(1)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        
        [DispId(2)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void SetBackgroundAccessibility([In] CscLocatorRegionBackgroundType Type);
        
        [DispId(3)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern CscLocatorRegionBackgroundType GetBackgroundAccessibility();
        
        /// <summary>
        /// Units and Pages are plain int, so bit combinations from CscLocatorRegionUnitPercent and
        /// CscLocatorRegionPage, such as 5 for first and last page, are passed after a cast; the
        /// int returned is set by the COM side.
        /// </summary>
        [DispId(4)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern int AddRegion([In] [MarshalAs(UnmanagedType.BStr)] string Name, [In] double Left, [In] double Top, [In] double Width, [In] double Height, [In] int Units, [In] int Pages);
        
        [DispId(5)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern int GetRegionCount();
        
        [DispId(6)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocatorRegion GetRegion([In] int Index);
        
        /// <summary>
        /// GetRegion2 hands back the values in the order AddRegion takes them, each through an out
        /// parameter, without a second interface wrapper; pName arrives as a BSTR converted to a
        /// managed string.
        /// </summary>
        [DispId(7)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void GetRegion2([In] int Index, [MarshalAs(UnmanagedType.BStr)] out string pName, out double pLeft, out double pTop, out double pWidth, out double pHeight, out int pUnits, out int pPages);
        
        /// <summary>
        /// Index is checked on the COM side; an out-of-range value becomes an exception when the
        /// COM method returns a failing HRESULT.
        /// </summary>
        [DispId(8)]
        [MethodImplAttribute(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveRegion([In] int Index);
    }
}
