/*
 * Declares runtime-callable wrappers for COM coclasses used in image preprocessing: two filter
 * classes, a cleanup profile, a profile collection, a preprocessing pipeline and a registry of
 * preprocessing methods. Each class is marked ComImport with a Guid, so constructing one with new
 * asks the COM runtime to create that coclass. Every extern InternalCall method forwards to the
 * native object rather than running managed code. The registry's CreatePrepMethod returns the same
 * IMpsFormPreprocessingMethod type that the pipeline's AddPrepMethod and InsertPrepMethod accept,
 * so methods obtained by name can be queued and then applied through Preprocess.
 */
namespace Galtarix.Memphis.Forms
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("E2A5B109-33D4-4AE0-BC34-B09232E577BD"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class MpsIPPFilter7Class : IMpsIPPFilter7, MpsIPPFilter7
	{
        /// <summary>
        /// GetControlInfo returns two strings through out parameters. Each arrives as a BSTR, which
        /// the interop marshaller converts to a managed string and then frees. DispId 200 is the
        /// identifier that late-bound callers use to reach it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(200)]
		public extern virtual void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
        /// <summary>
        /// The dummy members fill dispatch ids 6 through 20 with parameterless void methods, and
        /// FHidden marks each one hidden in the type library. Renumbering any of them changes which
        /// member a late-bound call with that id reaches.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(6)]
		public extern virtual void dummy6();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(7)]
		public extern virtual void dummy7();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(8)]
		public extern virtual void dummy8();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(9)]
		public extern virtual void dummy9();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(10)]
		public extern virtual void dummy10();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(11)]
		public extern virtual void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(12)]
		public extern virtual void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(13)]
		public extern virtual void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(14)]
		public extern virtual void dummy14();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy15();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(16)]
		public extern virtual void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy17();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(18)]
		public extern virtual void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(19), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy19();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(20)]
		public extern virtual void dummy20();
    }

	[ComImport, Guid("0F564897-8FDE-4BD7-B52D-D4B6B7C4B7E0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public partial class MpsIPPRemoveLinesClass : IMpsIPPRemoveLines, MpsIPPRemoveLines
	{
        /// <summary>
        /// This has the same GetControlInfo signature and dispatch id as the filter class above.
        /// The two classes carry different Guids, so new on each creates a different coclass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(200)]
		public extern virtual void GetControlInfo([MarshalAs(UnmanagedType.BStr)] out string pDllname, [MarshalAs(UnmanagedType.BStr)] out string pClassname);
        /// <summary>
        /// These are hidden members on dispatch ids 6 through 20, matching the filter class one for
        /// one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy6();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(7)]
		public extern virtual void dummy7();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy8();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy9();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(10)]
		public extern virtual void dummy10();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(11)]
		public extern virtual void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(12)]
		public extern virtual void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(13)]
		public extern virtual void dummy13();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(14)]
		public extern virtual void dummy14();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy15();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(16), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy17();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(18), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy18();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(19)]
		public extern virtual void dummy19();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void dummy20();
    }

	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("972026A3-48B2-4E51-B9DE-166D6C8DDE60")]
	public partial class MpsImageCleanupProfileClass : IMpsImageCleanupProfile, MpsImageCleanupProfile
	{
        /// <summary>
        /// Create returns a profile through the MpsImageCleanupProfile interface. Because it is
        /// marshalled as Interface, the caller gets a wrapper around a native object, not a copy of
        /// its data.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual MpsImageCleanupProfile Create();
        /// <summary>
        /// Clone, Copy and Equals sit on hidden dispatch ids 997 to 999, apart from the visible
        /// Create.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(997)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual MpsImageCleanupProfile Clone();
        /// <summary>
        /// Copy takes the other profile as input only. Because of the In attribute, nothing is
        /// marshalled back into the caller's reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(998), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void Copy([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfile pOther);
        /// <summary>
        /// This Equals takes an MpsImageCleanupProfile, so it is an overload beside
        /// object.Equals(object), not an override. A call whose argument has the profile type binds
        /// here and reaches the native comparison. A call with an object-typed argument uses the
        /// managed Equals instead.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(999), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual bool Equals([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfile pOther);
    }

	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("CE0F993A-0438-41A2-9D9D-AA22702A6DD1"), ClassInterface(ClassInterfaceType.None)]
	public partial class MpsImageCleanupProfilesClass : IMpsImageCleanupProfiles, MpsImageCleanupProfiles
	{
        /// <summary>
        /// Save and Load pass the stream as a plain int, which the marshaller sends unchanged. What
        /// that number refers to is decided by the COM server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
		public extern virtual void Save([In] int Stream);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public extern virtual void Load([In] int Stream);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
		public extern virtual void Clear();
        /// <summary>
        /// Both existence checks return bool, which COM interop marshals by default as a
        /// VARIANT_BOOL and converts to true or false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public extern virtual bool ItemExistsById([In] int ID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		public extern virtual bool ItemExistsByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// SpecialName marks get_ItemById and get_ItemByName as getter accessors of indexed
        /// properties from the type library. Each takes its key as an argument: an int ID or a BSTR
        /// name.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual MpsImageCleanupProfile get_ItemById([In] int ID);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(8)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual MpsImageCleanupProfile get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
		public extern virtual void Append([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfile Item);
        /// <summary>
        /// Remove takes a position index, while RemoveById takes a profile ID. The two kinds of
        /// integer are not interchangeable arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
		public extern virtual void Remove([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
		public extern virtual void RemoveById([In] int ID);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(12)]
		public extern virtual void RemoveByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
		public extern virtual void Rename([In] int Index, [In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// GetUniqueName passes pName in and out as a BSTR. The caller's string is sent to the
        /// server, and the string the server writes back replaces the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(14)]
		public extern virtual void GetUniqueName([In, Out, MarshalAs(UnmanagedType.BStr)] ref string pName);
        /// <summary>
        /// Export names a file and the ID of the profile to write. Import takes a file name and
        /// returns an int whose meaning is set by the server.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(15)]
		public extern virtual void Export([In, MarshalAs(UnmanagedType.BStr)] string FileName, [In] int ProfileId);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(16)]
		public extern virtual int Import([In, MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// GetNextId takes a bool argument, marshalled as a VARIANT_BOOL by default. SetNextId
        /// passes the new int value unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(17)]
		public extern virtual int GetNextId([In] bool bIncrease);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(18)]
		public extern virtual void SetNextId([In] int NewVal);
        /// <summary>
        /// The collection offers hidden Clone and Copy on ids 997 and 998, but no Equals, unlike
        /// the single profile class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(997), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual MpsImageCleanupProfiles Clone();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(998), TypeLibFunc(TypeLibFuncFlags.FHidden)]
		public extern virtual void Copy([In, MarshalAs(UnmanagedType.Interface)] MpsImageCleanupProfiles pOther);
    }

	/// <summary>
	/// The index parameters on this class address positions in the list of preprocessing methods
	/// that the native object holds. All calls act on that one instance, so Add, Insert, Delete and
	/// Clear change what later calls see.
	/// </summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("F23E0AFF-7514-4131-85E9-C597D17D0252"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class MpsImagePreprocessingClass : IMpsImagePreprocessing, MpsImagePreprocessing
	{
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
		public extern virtual void AddPrepMethod([In, MarshalAs(UnmanagedType.Interface)] IMpsFormPreprocessingMethod pPrepMethod);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(2)]
		public extern virtual int GetPrepMethodCount();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual IMpsFormPreprocessingMethod GetPrepMethod(int PrepMethodIndex);
        /// <summary>
        /// DeletePrepMethod removes one entry by position, while Clear takes no argument and
        /// empties the list.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
		public extern virtual void DeletePrepMethod([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
		public extern virtual void Clear();
        /// <summary>
        /// Preprocess receives the original image as In only and returns its result as a separate
        /// ICscImage reference. The caller must therefore use the returned reference.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual ICscImage Preprocess([In, MarshalAs(UnmanagedType.Interface)] ICscImage pOrigImage);
        /// <summary>
        /// InsertPrepMethod places a method at a given index, whereas AddPrepMethod takes no index
        /// at all.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
		public extern virtual void InsertPrepMethod([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] IMpsFormPreprocessingMethod pPrepMethod);
    }

	/// <summary>
	/// The registry exposes available preprocessing methods both by index and by name.
	/// get_ItemIndex maps a name to the index used by get_Displayname and get_Description.
	/// </summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("2542594F-560D-41F1-8E50-2D6B6C126C74"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class MpsImagePreprocessingMethodRegistryClass : IMpsImagePreprocessingMethodRegistry, MpsImagePreprocessingMethodRegistry
	{
        /// <summary>
        /// get_Displayname and get_Description are indexed property getters that return BSTRs,
        /// which are converted to managed strings.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(3)]
        [return: MarshalAs(UnmanagedType.BStr)]
		public extern virtual string get_Displayname([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(4)]
        [return: MarshalAs(UnmanagedType.BStr)]
		public extern virtual string get_Description([In] int Index);
        /// <summary>
        /// CreatePrepMethod builds a method from its registry name. The result has the type that
        /// MpsImagePreprocessingClass accepts in AddPrepMethod and InsertPrepMethod.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
		public extern virtual IMpsFormPreprocessingMethod CreatePrepMethod([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
		public extern virtual bool ItemExists([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(7)]
		public extern virtual int get_ItemIndex([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Refresh and InitPrepMethodList take no arguments and return nothing, so any effect they
        /// have shows only through later registry calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
		public extern virtual void Refresh();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
		public extern virtual void InitPrepMethodList();
    }
}
