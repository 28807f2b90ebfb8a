namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// COM coclass for one validation tab. The only member shown is Clear, which empties the tab's
    /// contents through COM.
    /// </summary>
    [Guid("0765C1C3-4BE7-44F3-A8DF-E3D71D721541"), ClassInterface(ClassInterfaceType.None), TypeLibType((TypeLibTypeFlags.FCanCreate))]
    [ComImport()]
    public partial class CscValidationTabClass : ICscValidationTab, CscValidationTab {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void Clear();
    }
}
