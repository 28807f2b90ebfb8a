/*
 * Declares the managed side of a set of COM classes for form processing: an enum of zone kinds and
 * coclass wrappers whose methods are all extern, so the runtime forwards every call to a native
 * object. Creating one of these classes with new asks COM to activate the class registered under
 * its Guid, and if no such class is registered the constructor throws a COMException. Each method
 * carries a DispId that binds it to a dispatch member of the native object, so ids, signatures and
 * marshaling attributes must stay in step with the native type library. Four image classes share
 * one shape: fifteen hidden members at ids 6 through 20 and GetControlInfo at id 200. The registry
 * class offers lookups by index and by name and builds method objects from a name, and the zones
 * class edits a collection of zone objects.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Memphis.Forms
{
	/// <summary>
	/// Values cross the COM boundary as plain integers, so the number of each member, not its name,
	/// is what native code sees; renumbering a member would change the meaning of any value stored
	/// or exchanged earlier.
	/// </summary>
	public enum MpsFormZoneType
	{
		/// <summary>
		/// Zero is the default for any field or variable of this enum that is never assigned, so an
		/// unset zone type reads as Mps_FZT_None.
		/// </summary>
		Mps_FZT_None = 0,
		Mps_FZT_Box = 1,
		Mps_FZT_Line = 2,
		Mps_FZT_CheckBox = 3,
		Mps_FZT_Comb = 4
	}

    [ComImport, Guid("DEB43603-A6E1-4C68-A64A-A5949DB79591")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    public partial class MpsIPPFilter0Class : IMpsIPPFilter0, MpsIPPFilter0
    {
        /// <summary>
        /// The dummy members take no arguments and return nothing; they hold dispatch ids 6 through
        /// 20, and FHidden keeps them out of type library browsers and IntelliSense-style listings.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(6)]
        public virtual extern void dummy6();
        [DispId(7)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy7();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(8)]
        public virtual extern void dummy8();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(9)]
        public virtual extern void dummy9();
        [DispId(10)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy10();
        [DispId(11)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy11();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(12)]
        public virtual extern void dummy12();
        [DispId(13)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy13();
        [DispId(14)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy14();
        [DispId(15)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy15();
        [DispId(16)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy16();
        [DispId(17)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy17();
        [DispId(18)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy18();
        [DispId(19)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy19();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(20)]
        public virtual extern void dummy20();
        /// <summary>
        /// Both strings come back as out BSTRs; the interop marshaler copies each into a managed
        /// string and frees the native BSTR, so callers never handle the native buffer.
        /// </summary>
        [DispId(200)]
        public virtual extern void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
    [ComImport, Guid("69472269-677E-40C7-9994-F8096A0A5171")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class MpsIPPDespeckleClass : IMpsIPPDespeckle, MpsIPPDespeckle
    {
        /// <summary>
        /// Same member layout as the class above; only the Guid and the implemented interfaces
        /// differ, so new activates a different native class.
        /// </summary>
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy6();
        [DispId(7)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy7();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(8)]
        public virtual extern void dummy8();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(9)]
        public virtual extern void dummy9();
        [DispId(10)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy10();
        [DispId(11)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy11();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(12)]
        public virtual extern void dummy12();
        [DispId(13)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy13();
        [DispId(14)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy14();
        [DispId(15)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy15();
        [DispId(16)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy16();
        [DispId(17)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(18)]
        public virtual extern void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(19)]
        public virtual extern void dummy19();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(20)]
        public virtual extern void dummy20();
        /// <summary>
        /// Like every extern call on these wrappers, a failing HRESULT from the native side
        /// surfaces here as an exception rather than as a return value, so callers need no status
        /// check.
        /// </summary>
        [DispId(200)]
        public virtual extern void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
    [ComImport, Guid("ADCE7CAC-40ED-4D83-866B-6C2C1A20A955")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class MpsIPPFilter1Class : IMpsIPPFilter1, MpsIPPFilter1
    {
        /// <summary>
        /// Again the shared layout; activation uses this class's own Guid, and the object lives
        /// until its runtime callable wrapper is released or collected.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(6)]
        public virtual extern void dummy6();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(7)]
        public virtual extern void dummy7();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(8)]
        public virtual extern void dummy8();
        [DispId(9)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy9();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(10)]
        public virtual extern void dummy10();
        [DispId(11)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy11();
        [DispId(12)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy12();
        [DispId(13)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy13();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(14)]
        public virtual extern void dummy14();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(15)]
        public virtual extern void dummy15();
        [DispId(16)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy16();
        [DispId(17)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(18)]
        public virtual extern void dummy18();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(19)]
        public virtual extern void dummy19();
        [DispId(20)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy20();
        /// <summary>
        /// Same contract as GetControlInfo on the other image classes: two BSTR out values
        /// converted to managed strings.
        /// </summary>
        [DispId(200)]
        public virtual extern void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
    /// <summary>
    /// Unlike the image classes this one is not partial, and its attributes sit on one line, which
    /// has the same effect as stacking them.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("09C80FA2-4F05-4820-8B67-3BDE58BC52AE")]
    public class MpsFormPreprocessingMethodRegistryClass : IMpsFormPreprocessingMethodRegistry, MpsFormPreprocessingMethodRegistry
    {
        /// <summary>
        /// get_Displayname and get_Description take an index, and get_ItemIndex turns a name into
        /// such an index, so a caller holding a name goes name to index to text.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(3)]
        public virtual extern string get_Displayname([In] int Index);
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(4)]
        public virtual extern string get_Description([In] int Index);
        /// <summary>
        /// The result is a native interface pointer wrapped by the runtime; each call returns
        /// whatever object the native registry hands back for that name.
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IMpsFormPreprocessingMethod CreatePrepMethod([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// ItemExists lets a caller test a name before passing it to CreatePrepMethod or
        /// get_ItemIndex, whose handling of an unknown name is decided natively and reported as an
        /// exception if it fails.
        /// </summary>
        [DispId(6)]
        public virtual extern bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(7)]
        public virtual extern int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(8)]
        public virtual extern void Refresh();
    }
    [ComImport, Guid("F350EBB0-524A-4FC1-8BD8-4EA507B971F3")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public partial class MpsIPPBlobRemovalClass : IMpsIPPBlobRemoval, MpsIPPBlobRemoval
    {
        /// <summary>
        /// Same fifteen hidden members and GetControlInfo layout as the other image classes, under
        /// its own Guid and interfaces.
        /// </summary>
        [DispId(6)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy6();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(7)]
        public virtual extern void dummy7();
        [DispId(8)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy8();
        [DispId(9)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy9();
        [DispId(10)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy10();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(11)]
        public virtual extern void dummy11();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(12)]
        public virtual extern void dummy12();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(13)]
        public virtual extern void dummy13();
        [DispId(14)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy14();
        [DispId(15)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy15();
        [DispId(16)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy16();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(17)]
        public virtual extern void dummy17();
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [DispId(18)]
        public virtual extern void dummy18();
        [DispId(19)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy19();
        [DispId(20)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        public virtual extern void dummy20();
        [DispId(200)]
        public virtual extern void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
    }
    /// <summary>
    /// Both methods take the same interface type as input only; the managed reference is passed as
    /// a COM interface pointer, so any data exchange happens through that object's own methods, not
    /// through the parameter.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport, Guid("E1B1474E-3405-44A2-A0B6-C1AEE78F7EB0")]
    public class MpsFormRegistrationClass : IMpsFormRegistration, MpsFormRegistration
    {
        [DispId(2)]
        public virtual extern void InitializeFromAutoRegistration([In, MarshalAs(UnmanagedType.Interface)] ICscAutoRegistration pAutoRegistration);
        [DispId(3)]
        public virtual extern void InitializeToAutoRegistration([In, MarshalAs(UnmanagedType.Interface)] ICscAutoRegistration pAutoRegistration);
    }
    /// <summary>
    /// Zone entries are added, removed by position or cleared through this collection; each call
    /// goes straight to the native object.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport, Guid("D9B79A76-3524-44C5-BE35-B36A052D3F12")]
    public class MpsFormZonesClass : IMpsFormZones, MpsFormZones
    {
        /// <summary>
        /// The zone travels as a COM interface pointer marshaled with UnmanagedType.Interface.
        /// </summary>
        [DispId(1)]
        public virtual extern void Append([In, MarshalAs(UnmanagedType.Interface)] MpsFormZone pZone);
        /// <summary>
        /// Whether the index counts from zero or one and how an out-of-range value is handled are
        /// decided by the native collection; a failure arrives as an exception.
        /// </summary>
        [DispId(2)]
        public virtual extern void Remove([In] int Index);
        /// <summary>
        /// Clear takes no arguments; callers holding indexes from before the call should not reuse
        /// them with Remove.
        /// </summary>
        [DispId(4)]
        public virtual extern void Clear();
    }
}
