/*
 * Declares the managed view of a COM dual interface for a match result: a file name, a confidence,
 * shift, rotation and stretch values, a list of match regions and a global correction. Every
 * accessor and method is marked InternalCall, so calls go to the native COM object and the
 * interface keeps no state of its own. Values set or added here live in that object. Many results
 * come back through ref parameters rather than return values, so callers pass variables for the
 * COM call to fill.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace Galtarix.Memphis.Forms
{
    /// <summary>
    /// The Guid must equal the native interface ID. For early-bound calls the member order here
    /// sets the vtable slots, so reordering or inserting members would route calls to the wrong
    /// native methods.
    /// </summary>
    [ComImport]
    [Guid("C75535FE-1030-4127-A6B1-D9D7B3B72224")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface ICscMatchResult
    {
        /// <summary>
        /// Both accessors are hidden in the type library but still callable, and the string crosses
        /// as a BSTR in both directions.
        /// </summary>
        [DispId(1)]
        string FileName
        { [TypeLibFunc(TypeLibFuncFlags.FHidden)]
            [DispId(1)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [TypeLibFunc(TypeLibFuncFlags.FHidden)]
            [DispId(1)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set; }

        [DispId(2)]
        double MatchConfidence
        {
            [DispId(2)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get;
            [DispId(2)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set; }

        /// <summary>
        /// ShiftX, ShiftY, RotationAngle, StretchX and StretchY have only getters, so callers can
        /// read these values through this interface but cannot set them.
        /// </summary>
        [DispId(3)]
        int ShiftX
        {
            [DispId(3)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get; }

        [DispId(4)]
        int ShiftY
        {
            [DispId(4)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get; }

        [DispId(5)]
        double RotationAngle
        {
            [DispId(5)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get; }

        /// <summary>
        /// Both arguments are in/out, so the call reads the caller's x and y and may overwrite them
        /// in place.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ProjectCoordinates([In, Out] ref int x, [In, Out] ref int y);
        /// <summary>
        /// Takes the same seven values, in the same order, that GetMatchRegion hands back for one
        /// region.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AddMatchRegion(int CenterX, int CenterY, int ShiftX, int ShiftY, double Conf, double BlacknessRef, double BlacknessDoc);
        [DispId(8)]
        int MatchRegionCount
        {
            [DispId(8)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get; }

        /// <summary>
        /// Index picks the region, and the seven ref variables are filled by the COM call rather
        /// than returned.
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void GetMatchRegion(int Index, ref int pCenterX, ref int pCenterY, ref int pShiftX, ref int pShiftY, ref double pConf, ref double pBlacknessRef, ref double pBlacknessDoc);
        [DispId(10)]
        bool UseLocalVectors
        {
            [DispId(10)]
            
            [MethodImpl(MethodImplOptions.InternalCall)]
            get; }

        /// <summary>
        /// One call fills all nine ref variables at once, including the bool pAvailable and the
        /// shift pair.
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void GetGlobalCorrection(ref bool pAvailable, ref double pSkew, ref double pSkewVariance, ref double pStretchH, ref double pStretchV, ref double pHStretchVariance, ref double pVStretchVariance, ref int pShiftX, ref int pShiftY);
        /// <summary>
        /// This is the only member here that changes UseLocalVectors, because that property has
        /// only a getter. It also passes an image width and height.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SetUseLocalVectors(bool bUseLocalVectors, int ImageWidth, int ImageHeight);
        [DispId(13)]
        double StretchX
        {
            [DispId(13)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get; }

        [DispId(14)]
        double StretchY
        {
            [DispId(14)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            
            get; }

    }
}
