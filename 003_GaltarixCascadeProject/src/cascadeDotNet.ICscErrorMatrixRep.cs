/*
 * Declares one COM method that reads a double from a two-dimensional matrix at x and y.
 */
namespace Galtarix.Cascade.Project
{
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4160))]
    [System.Runtime.InteropServices.Guid("3E31E3DF-2E98-4716-9D41-147792454003")]
    public interface ICscErrorMatrixRep
    {
        /// <summary>
        /// The result comes back through the ref parameter, not as a return value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)1)]
        void GetValue(
            int x, 
            int y, 
            ref double pValue);
    }
}
