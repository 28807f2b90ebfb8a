/*
 * Declares a COM interface that the runtime binds to an unmanaged object by the GUID below, so no
 * member has a managed body and each call crosses the interop layer. Because it is marked dual and
 * dispatchable, callers can reach each member either through its vtable slot or late-bound through
 * its DispId. Strings cross as BSTRs, and failed HRESULTs surface as managed exceptions. The
 * members cover descriptive properties, capability checks keyed by a sub-field index, training
 * calls that take documents, and lists of knowledge bases and license serial numbers, each read as
 * a count plus indexed getters.
 */
using System;
using System.ComponentModel;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.Versioning;
using System.Security;

namespace Galtarix.Cascade.Project
{
    [ComImport]
    [Guid("2E569662-77C5-4A0A-B494-822D10062AE0")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscTrainableExtractionMethod : ICscExtractionMethod
    {
        /// <summary>
        /// Declaration order fixes each member's vtable slot for early-bound callers, so inserting,
        /// removing or reordering members here misroutes calls; DispIds must match the unmanaged
        /// type library and are not contiguous.
        /// </summary>
        [DispId(1)]
        string Name
        {
            // InternalCall leaves the body to the runtime's COM interop, which copies the returned
            // BSTR into a managed string.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(1)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(2)]
        string DisplayName
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(2)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(3)]
        string Description
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(3)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// The enum crosses as its underlying integer, so its values must match the unmanaged
        /// definition.
        /// </summary>
        [DispId(4)]
        CscExtractionFieldType RequiredFieldType
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(4)]
            get;
        }

        /// <summary>
        /// This is one of several capability checks that take the same sub-field index; the others
        /// are SupportRules, SupportGenericTraining and SupportSpecificTraining.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(5)]
        bool SupportTraining(int SubFieldIndex);

        [DispId(9)]
        bool CanLocate
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(9)]
            get;
        }

        [DispId(10)]
        bool CanExtract
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(10)]
            get;
        }

        /// <summary>
        /// The result is the bool, and the message comes back only through the out parameter,
        /// marshaled from a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(11)]
        bool ValidateDefinition([Out] [MarshalAs(UnmanagedType.BStr)] out string pErrorMessage);

        [DispId(12)]
        string ConfigDll
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(12)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(13)]
        string ConfigClass
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(13)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// IndexerName makes this C# indexer appear to COM and other languages as the property
        /// DisplayIcon, taking a bool argument. The handle returns as a raw IntPtr that interop
        /// neither converts nor releases.
        /// </summary>
        [IndexerName("DisplayIcon")]
        [DispId(15)]
        [ComAliasName("Galtarix.Cascade.Project.wireHICON")]
        IntPtr this[[In] bool Valid]
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(15)]
            [return: ComAliasName("Galtarix.Cascade.Project.wireHICON")]
            get;
        }

        [DispId(16)]
        bool CanEvaluate
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(16)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(18)]
        int GetInputLocatorCount([In] int SubFieldIndex);

        /// <summary>
        /// The ref string is marshaled both ways, so the callee receives the caller's initial value
        /// and may replace it. GetInputLocatorCount takes the same SubFieldIndex.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(19)]
        string GetInputLocator([In] int SubFieldIndex, [In] int InputLocatorIndex, [MarshalAs(UnmanagedType.BStr)] ref string InputLocatorSubFieldName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(21)]
        bool SupportCharacterInfo();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(22)]
        string GetSubTypeName();

        /// <summary>
        /// This is the only property here with a setter, and [param: In] sends the new value one
        /// way.
        /// </summary>
        [DispId(23)]
        string TableModelName
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(23)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(23)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(24)]
        bool SupportRules(int SubFieldIndex);

        [DispId(25)]
        bool IsDeprecated
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(25)]
            get;
        }

        /// <summary>
        /// FHidden only hides the method from type-library browsers, and it stays callable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(41)]
        void ClearTrainingData([MarshalAs(UnmanagedType.BStr)] string vcGuid);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(42)]
        void StartTraining(bool ResetAll);

        /// <summary>
        /// Both inputs and the result cross as COM interface pointers, and the result is wrapped in
        /// a runtime-callable wrapper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(43)]
        [return: MarshalAs(UnmanagedType.Interface)]
        CscLocatorTrainingInfo TrainDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pTrainingData, CscSpecificTrainingMode trainingMode);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(44)]
        void StopTraining();

        /// <summary>
        /// Takes the same document and field arguments as TrainDocument and returns any failure
        /// text through the out string.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(45)]
        bool ValidateTrainingDocument([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.Interface)] CscXDocField pTrainingData, [Out] [MarshalAs(UnmanagedType.BStr)] out string ValidationError);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(46)]
        void DetectKeywords([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int FieldIndex, int AssignedSubFieldIndex);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(47)]
        bool SupportKnowledgeBases([In] CscKnowledgeBaseAlgo KBAlgo);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(48)]
        void SetKnowledgeBasePath([In] [MarshalAs(UnmanagedType.BStr)] string path);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(49)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetKnowledgeBasePath();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(50)]
        bool SupportOnlineLearning();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(51)]
        void UseKnowledgeBase([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(52)]
        void RemoveKnowledgeBase([In] [MarshalAs(UnmanagedType.BStr)] string Name);

        [DispId(53)]
        int UsedKnowledgeBaseCount
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(53)]
            get;
        }

        /// <summary>
        /// C# cannot declare named indexed properties, so this indexed COM getter appears as a
        /// plain get_ method. Callers pass an index alongside UsedKnowledgeBaseCount.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(54)]
        string get_UsedKnowledgeBaseName([In] int Index);

        /// <summary>
        /// Uses the same Index as get_UsedKnowledgeBaseName, so the name and path at one index can
        /// be read as a pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(55)]
        string get_UsedKnowledgeBasePath([In] int Index);

        /// <summary>
        /// This is the count for the parallel get_LicenseSerialNumber and get_LicenseKB getters,
        /// which take the same Index.
        /// </summary>
        [DispId(56)]
        int LicenseSNCount
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(56)]
            get;
        }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(57)]
        string get_LicenseSerialNumber(int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(58)]
        string get_LicenseKB(int Index);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(59)]
        void RemoveLicenseSerialNumber(int Index);

        /// <summary>
        /// The knowledge base name, serial number and integer checksum pass together to the
        /// unmanaged object in one call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(60)]
        void AddLicenseSerialNumber([MarshalAs(UnmanagedType.BStr)] string KBName, [MarshalAs(UnmanagedType.BStr)] string SerialNumber, int CheckSum);

        [DispId(61)]
        string DefaultKBFileExtension
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(61)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(62)]
        string KBTypeDisplayName
        {
            [MethodImpl(MethodImplOptions.InternalCall)]
            [DispId(62)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// Both names cross as BSTRs, in old-then-new order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(63)]
        void RenameField([MarshalAs(UnmanagedType.BStr)] string oldFieldName, [MarshalAs(UnmanagedType.BStr)] string newFieldName);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(64)]
        bool SupportGenericTraining(int SubFieldIndex);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(65)]
        bool SupportSpecificTraining(int SubFieldIndex);

    }
}
