/*
 * Imports a creatable COM class for knowledge bases whose extern members the runtime forwards to
 * the COM object, with a failing HRESULT coming back as an exception. StartTraining, TrainDocument
 * and StopTraining are separate calls on one object, so any state they share lives in the COM
 * object between calls. Files are read through Load or LoadInfo and written through Save, each
 * taking a path as a BSTR.
 */
namespace Galtarix.Cascade.Project {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    [ComImport()]
    [Guid("13780F2A-A5FB-474F-8B2D-BA563DE66556")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class CscKnowledgeBaseInfoClass : ICscKnowledgeBaseInfo, CscKnowledgeBaseInfo {
        /// <summary>
        /// KBAlgo crosses as the enum's underlying int, so aliases such as GeneralTraining and
        /// CscKBAlgoGeneral both send 0.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void StartTraining([MarshalAs(UnmanagedType.Interface)] ICscExtractionMethod pExtractionMethod, CscKnowledgeBaseAlgo KBAlgo);
        
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void TrainDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int FieldIndex);
        
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void StopTraining();
        
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Save([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void LoadInfo([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetLicensePassword([In] [MarshalAs(UnmanagedType.BStr)] string LicPassword);
        
        /// <summary>
        /// Combines two BSTR strings into an int result; a null .NET string crosses as a null BSTR.
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int CreateSerialNumberChecksum([In] [MarshalAs(UnmanagedType.BStr)] string LicPassword, [In] [MarshalAs(UnmanagedType.BStr)] string SerialNumber);
        
        /// <summary>
        /// Load and LoadInfo both take a file name but have different DispIds, 18 and 11, so
        /// late-bound callers reach them separately.
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Load([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
    }
}
