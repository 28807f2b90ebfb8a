/*
 * Declares a dispatch-only COM event interface for licensing notices. These are warnings that
 * carry remaining OCR, classification or extraction amounts or a per-volume amount, plus switches
 * to a backup server and back to the primary one. Every member is hidden in the type library but
 * stays callable through DispIds 1 to 6.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [Guid("9D239C4F-154E-42AB-BA36-87614A32220B")]
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscProjectLicensingEvents
    {
        [DispId(1)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OCRLicenseVolumeWarning(int RemainingOCRVolume);
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ClassificationLicenseVolumeWarning(int RemainingClsVolume);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(3)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void ExtractionLicenseVolumeWarning(int RemainingExtrVolume);
        /// <summary>
        /// Unlike the three warnings above, this one also carries a VolumeID that says which volume
        /// the remaining amount belongs to.
        /// </summary>
        [DispId(4)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void LicenseVolumeWarning(int VolumeID, int RemainingExtrVolume);
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(5)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void FallbackToBackupServer();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        void BackToPrimaryServer();
    }
}
