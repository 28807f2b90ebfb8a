/*
 * Declares the dual COM interface for a knowledge base: training against an extraction method and
 * individual documents, saving and loading by file name, and license-related calls. Nothing here
 * enforces an order for StartTraining, TrainDocument and StopTraining, so any required sequence is
 * decided by the COM object.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport, Guid("AF09AC19-AB1E-4F25-A364-97DB99C072BD"), InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscKnowledgeBaseInfo
    {
        [DispId(7)]
        void StartTraining([MarshalAs(UnmanagedType.Interface)] ICscExtractionMethod pExtractionMethod, CscKnowledgeBaseAlgo KBAlgo);
        [DispId(8)]
        void TrainDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int FieldIndex);
        [DispId(9)]
        void StopTraining();
        [DispId(10)]
        void Save([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(11)]
        void LoadInfo([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(14)]
        void SetLicensePassword([In, MarshalAs(UnmanagedType.BStr)] string LicPassword);
        /// <summary>
        /// Both strings cross as BSTRs, and the checksum comes back as the int return value.
        /// </summary>
        [DispId(16)]
        int CreateSerialNumberChecksum([In, MarshalAs(UnmanagedType.BStr)] string LicPassword, [In, MarshalAs(UnmanagedType.BStr)] string SerialNumber);
        [DispId(18)]
        void Load([In, MarshalAs(UnmanagedType.BStr)] string FileName);
    }
}
