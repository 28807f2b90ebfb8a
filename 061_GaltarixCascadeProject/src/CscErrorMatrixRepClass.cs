/*
 * Exposes one COM call, GetValue, which hands back a double for the coordinate pair x, y through a
 * ref parameter and not a return value, so C# requires the caller to pass an already assigned
 * variable.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("7A8A88D8-7C64-48D1-AA72-F1D4186CC014")]
    [ComImport()]
    public class CscErrorMatrixRepClass : ICscErrorMatrixRep, CscErrorMatrixRep
    {
        
        // Methods
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GetValue(int x, int y, ref double pValue);
    }
}
