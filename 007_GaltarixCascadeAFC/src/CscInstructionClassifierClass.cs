/*
 * Wraps a second COM classifier class the same way: ComImport with its own Guid, extern members
 * implemented by the runtime as calls into the COM object, and no generated class interface. It
 * offers the same Classify, Train, Retrain, Test and Save calls, and hidden members under the same
 * dispatch IDs. It adds XML export and import members, each taking an int class argument, that
 * work either through a named file or through in-memory text. Unlike the AF classifier, it
 * declares no event source interface.
 */
namespace Galtarix.Cascade.AFC
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;

	using System;

	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("09F83542-C0DB-4EEB-84DB-86DB4A22DA50"), 
	 ClassInterface(ClassInterfaceType.None)]
	public partial class CscInstructionClassifierClass : ICscInstructionClassifier, 
		CscInstructionClassifier
	{
		/// <summary>
		/// The node is marshalled as a COM interface pointer under dispatch ID 9, matching the AF
		/// classifier's Classify.
		/// </summary>
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Classify(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pDocNode);

		/// <summary>
		/// Sends a training set node to the COM object under dispatch ID 10.
		/// </summary>
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Train(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pTrainSet);

		/// <summary>
		/// Takes the set to add first and the set to remove second. Both go across as interface
		/// pointers in one dispatch call.
		/// </summary>
		[DispId(11), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Retrain(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pAddTrainSet, 
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pRemoveTrainSet);

		/// <summary>
		/// Runs the test operation on a document set node under dispatch ID 12.
		/// </summary>
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Test(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pDocumentSet);

		/// <summary>
		/// Save sends the output file name as a BSTR marked In, so nothing is copied back into the
		/// caller's string.
		/// </summary>
		[DispId(14), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Save(
			[In, MarshalAs(UnmanagedType.BStr)] string outputFileName);

		/// <summary>
		/// From here through DispId 40, the members take no arguments, return nothing and are
		/// marked FHidden, so type library browsers skip them.
		/// </summary>
		[DispId(17), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy17();

		[DispId(18), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy18();

		[DispId(19), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy19();

		[DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy20();

		[DispId(21), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy21();

		[DispId(22), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy22();

		[DispId(23), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy23();

		[DispId(24), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy24();

		[DispId(25), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy25();

		[DispId(26), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy26();

		[DispId(27), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy27();

		[DispId(28), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy28();

		[DispId(29), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy29();

		[DispId(30), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy30();

		[DispId(31), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy31();

		[DispId(32), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy32();

		[DispId(33), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy33();

		[DispId(34), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy34();

		[DispId(35), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy35();

		[DispId(36), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy36();

		[DispId(37), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy37();

		[DispId(38), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy38();

		[DispId(39), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy39();

		/// <summary>
		/// This is the last hidden member; the XML members that follow start at dispatch ID 44.
		/// </summary>
		[DispId(40), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy40();

		/// <summary>
		/// Writes XML to the named file. FilterClass is an int passed by value, and the file name
		/// goes across as a BSTR.
		/// </summary>
		[DispId(44), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void ExportXML(
			[In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] int FilterClass);

		/// <summary>
		/// Returns the XML as text instead of writing a file. The runtime converts the returned
		/// BSTR to a managed string. It takes the same int FilterClass argument as ExportXML.
		/// </summary>
		[DispId(45), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string ExportXMLText([In] int FilterClass);

		/// <summary>
		/// Reads XML from the named file. ToClassId is an int passed by value alongside the BSTR
		/// file name.
		/// </summary>
		[DispId(46), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void ImportXml(
			[In, MarshalAs(UnmanagedType.BStr)] string Filename, [In] int ToClassId);

		/// <summary>
		/// Takes the XML itself as a BSTR instead of a file name, with the same int ToClassId
		/// argument as ImportXml.
		/// </summary>
		[DispId(47), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void ImportXmlText(
			[In, MarshalAs(UnmanagedType.BStr)] string pXmlText, [In] int ToClassId);
	}
}
