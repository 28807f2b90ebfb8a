// Members that callers use and no file holds, typed as the callers use them: each is added to the I... interface
// that its callers reach and to the ...Class that implements it (DispIds that no file gives are left out); and the
// events of the ..._Event interfaces on the classes that source them.
namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    public partial class MpsPageRecognizingClass
    {
        /// <summary>
        /// The CLR supplies add and remove for these extern events (InternalCall,
        /// MethodCodeType.Runtime) and hooks each handler to the COM object's event source, so a
        /// handler must match the delegate type named here.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _IMpsPageRecognizingEvents_OnStartPageProcessingEventHandler OnStartPageProcessing;

        /// <summary>
        /// The blank line between the attribute and the event does not detach the attribute; it
        /// still applies to the event below.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizingEvents_OnEndPageProcessingEventHandler OnEndPageProcessing;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizingEvents_OnReportRecognizedRectEventHandler OnReportRecognizedRect;

        /// <summary>
        /// These page-level events sit only on this class; the zone class below carries just the
        /// two profile lookup events.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizingEvents_OnReportPercentageEventHandler OnReportPercentage;

        /// <summary>
        /// Virtual, like every member added to these classes here, so a derived class can override
        /// it.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizingEvents_OnRotateEventHandler OnRotate;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizingEvents_OnGetRecogProfileByIDEventHandler OnGetRecogProfileByID;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsPageRecognizingEvents_OnGetRecogProfileByGuidEventHandler OnGetRecogProfileByGuid;
    }

    public partial class MpsZoneRecognizingClass
    {
        /// <summary>
        /// These two events use the zone event delegate types, which are distinct types from the
        /// page ones with the same suffixes, so a handler needs a delegate instance of the matching
        /// type for each class.
        /// </summary>
        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern event _IMpsZoneRecognizingEvents_OnGetRecogProfileByIDEventHandler OnGetRecogProfileByID;

        [method: MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]

        public virtual extern event _IMpsZoneRecognizingEvents_OnGetRecogProfileByGuidEventHandler OnGetRecogProfileByGuid;
    }

    public partial interface IMpsImageCleanupProfile
    {
        /// <summary>
        /// [param: In] marks the setter's value as passed into the COM call only; nothing is copied
        /// back to the caller.
        /// </summary>
        int ID { get; [param: In] set; }

        /// <summary>
        /// Strings cross as BSTRs in both directions; the getter's result is converted into a new
        /// .NET string.
        /// </summary>
        string Name { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Only a getter is declared, so Description cannot be set through this interface.
        /// </summary>
        string Description { [return: MarshalAs(UnmanagedType.BStr)] get; }

        /// <summary>
        /// GUID is text, not System.Guid; the accepted format is up to the object behind the call.
        /// </summary>
        string GUID { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        string DataXML { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Returned as a COM interface pointer and wrapped as MpsImagePreprocessing; with no
        /// setter, the object cannot be swapped through this property.
        /// </summary>
        MpsImagePreprocessing IPP { [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial class MpsImageCleanupProfileClass
    {
        /// <summary>
        /// Each accessor has its own InternalCall attribute because the runtime supplies each
        /// accessor separately; types and marshaling match the interface member so this property
        /// can serve it.
        /// </summary>
        public virtual extern int ID { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string Description { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        public virtual extern string GUID { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern string DataXML { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        public virtual extern MpsImagePreprocessing IPP { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    public partial interface IMpsImageCleanupProfiles
    {
        int Count { get; }

        /// <summary>
        /// The indexer takes a position; whether it starts at 0 or 1 is set by the object, not by
        /// this declaration.
        /// </summary>
        MpsImageCleanupProfile this[int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        // The indexed properties get_ItemById/get_ItemByName under the names that Visual Basic callers use.
        [return: MarshalAs(UnmanagedType.Interface)]
        MpsImageCleanupProfile ItemById([In] int ID);

        /// <summary>
        /// Looks a profile up by its name; ItemById above does the same by number.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        MpsImageCleanupProfile ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial class MpsImageCleanupProfilesClass
    {
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        /// <summary>
        /// The class indexer returns the same type as the interface's, so reading through either
        /// reference gives an MpsImageCleanupProfile.
        /// </summary>
        public virtual extern MpsImageCleanupProfile this[int Index] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// ItemById and ItemByName are plain methods here, so C# callers write ItemById(5) rather
        /// than an indexed property.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern MpsImageCleanupProfile ItemById([In] int ID);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern MpsImageCleanupProfile ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial interface IMpsRecogProfiles
    {
        int Count { get; }

        /// <summary>
        /// This collection hands out IMpsRecogProfile interface references, whereas the cleanup
        /// collection returns the MpsImageCleanupProfile type.
        /// </summary>
        IMpsRecogProfile this[int Index] { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// The three default IDs are separate ints, each with its own getter and setter; because
        /// each holds an ID rather than a profile object, a caller can turn one into a profile with
        /// ItemById.
        /// </summary>
        int DefaultProfileIdPr { get; [param: In] set; }

        int DefaultProfileIdZrOcr { get; [param: In] set; }

        int DefaultProfileIdZrOmr { get; [param: In] set; }

        // The indexed properties get_ItemById/get_ItemByName/get_ItemByGuid under the names that Visual Basic callers use.
        [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile ItemById([In] int ID);

        [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        /// <summary>
        /// ItemByGuid takes the GUID as a BSTR string rather than a System.Guid.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        IMpsRecogProfile ItemByGuid([In, MarshalAs(UnmanagedType.BStr)] string GUID);

        /// <summary>Adds the copy of a profile to the collection under a new ID and the given name.</summary>
        void CopyProfile([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile Source, [In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile Copy, [In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial class MpsRecogProfilesClass
    {
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        public virtual extern IMpsRecogProfile this[int Index] { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Setting a default goes straight into the COM object through InternalCall; no check
        /// happens on the managed side.
        /// </summary>
        public virtual extern int DefaultProfileIdPr { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int DefaultProfileIdZrOcr { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        public virtual extern int DefaultProfileIdZrOmr { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile ItemById([In] int ID);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile ItemByGuid([In, MarshalAs(UnmanagedType.BStr)] string GUID);

        /// <summary>
        /// All three arguments are In only; Source, Copy and Name pass into the call and nothing
        /// comes back through them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void CopyProfile([In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile Source, [In, MarshalAs(UnmanagedType.Interface)] IMpsRecogProfile Copy, [In, MarshalAs(UnmanagedType.BStr)] string Name);
    }

    public partial interface IMpsPageRecogProfileRegistry
    {
        /// <summary>
        /// Count is the only member this part adds to the page registry interface.
        /// </summary>
        int Count { get; }
    }

    public partial class MpsPageRecogProfileRegistryClass
    {
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    public partial interface IMpsZoneRecogProfileRegistry
    {
        int Count { get; }
    }

    public partial class MpsZoneRecogProfileRegistryClass
    {
        /// <summary>
        /// The zone registry's Count mirrors the page registry's, with its own interface and class.
        /// </summary>
        public virtual extern int Count { [MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    public partial interface IMpsPageRecognizing
    {
        /// <summary>
        /// An int with an In setter; any limits on the value are checked by the object, not by this
        /// declaration.
        /// </summary>
        int MaxRecognitionProcesses { get; [param: In] set; }
    }

    public partial class MpsPageRecognizingClass
    {
        public virtual extern int MaxRecognitionProcesses { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }

    public partial interface IMpsTextFinder
    {
        int TemplateMatchCount { get; }

        /// <summary>
        /// A double passed by value; its meaning and range are up to the object.
        /// </summary>
        double Threshold { get; [param: In] set; }
    }

    public partial class MpsTextFinderClass
    {
        /// <summary>
        /// Read-only: the count comes from the object and cannot be set from managed code.
        /// </summary>
        public virtual extern int TemplateMatchCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        public virtual extern double Threshold { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }
    public partial class MpsIPPFilter0Class
    {
        /// <summary>
        /// Each filter class gets the same read-only Name; the BSTR comes back as a new .NET
        /// string.
        /// </summary>
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPFilter1Class
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPFilter2Class
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPFilter3Class
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPFilter4Class
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPFilter5Class
    {
        /// <summary>
        /// Declared the same way as the other filter classes' Name, so code can read it the same
        /// way from any of them through its class type.
        /// </summary>
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPFilter6Class
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPFilter7Class
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPRemoveLinesClass
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPDespeckleClass
    {
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial class MpsIPPBlobRemovalClass
    {
        /// <summary>
        /// As with the other filters, only a getter is declared.
        /// </summary>
        public virtual extern string Name { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    public partial interface IMpsFormDef
    {
        string FileName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Preprocessing is typed as the IMpsFormPreprocessing interface, while Registration below
        /// uses the MpsFormRegistration type.
        /// </summary>
        IMpsFormPreprocessing Preprocessing { [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Registration can be read and replaced; the setter passes the new object in as an
        /// interface pointer.
        /// </summary>
        MpsFormRegistration Registration { [return: MarshalAs(UnmanagedType.Interface)] get; [param: In, MarshalAs(UnmanagedType.Interface)] set; }
    }
}
