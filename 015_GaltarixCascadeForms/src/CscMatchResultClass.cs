/*
 * Declares a creatable COM coclass for a match result, with each extern method forwarded by the
 * runtime to the COM object. Regions are added and read back by index, each with a centre, a
 * shift, a confidence and two blackness values. A global correction of skew, stretch and shift,
 * with variances and an availability flag, is read out. The class has no managed fields, so added
 * regions are held by the COM object.
 */
namespace Galtarix.Cascade.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("03A66FE8-50E4-42F2-841A-FFAD8305900B"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class CscMatchResultClass : ICscMatchResult, CscMatchResult
    {
        /// <summary>
        /// x and y are marshalled in and back out, so the caller's variables are overwritten with
        /// whatever the COM object writes.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(6)]
        public virtual extern void ProjectCoordinates([In, Out] ref int x, [Out, In] ref int y);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(7)]
        public virtual extern void AddMatchRegion(int CenterX, int CenterY, int ShiftX, int ShiftY, double Conf, double BlacknessRef, double BlacknessDoc);
        /// <summary>
        /// C# requires each ref argument to be assigned before the call, and the results return
        /// through those same variables; the same holds for GetGlobalCorrection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(9)]
        public virtual extern void GetMatchRegion(int Index, ref int pCenterX, ref int pCenterY, ref int pShiftX, ref int pShiftY, ref double pConf, ref double pBlacknessRef, ref double pBlacknessDoc);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(11)]
        public virtual extern void GetGlobalCorrection(ref bool pAvailable, ref double pSkew, ref double pSkewVariance, ref double pStretchH, ref double pStretchV, ref double pHStretchVariance, ref double pVStretchVariance, ref int pShiftX, ref int pShiftY);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(12)]
        public virtual extern void SetUseLocalVectors(bool bUseLocalVectors, int ImageWidth, int ImageHeight);
    }
}
