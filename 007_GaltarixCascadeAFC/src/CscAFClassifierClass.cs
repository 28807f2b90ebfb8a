/*
 * Exposes a COM classifier object to managed code. The class is marked ComImport with a Guid, so
 * creating it with new asks COM to activate that class ID. Each extern member gets its body from
 * the runtime, which forwards the call to the COM object. ClassInterfaceType.None means no class
 * interface is generated, so callers reach the methods through the implemented interfaces.
 * ComSourceInterfaces names _ICscAFClassifierEvents as the event source, which the
 * _ICscAFClassifierEvents_Event interface surfaces as .NET events. Document node arguments cross
 * to COM as interface pointers.
 */
namespace Galtarix.Cascade.AFC
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;

	using System;

	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("81C91EDF-90F8-44D5-8EA5-E74B731709E5"), 
	 ClassInterface(ClassInterfaceType.None), 
	 ComSourceInterfaces("Galtarix.Cascade.AFC._ICscAFClassifierEvents\0\0")]
	public partial class CscAFClassifierClass : ICscAFClassifier, CscAFClassifier, 
		_ICscAFClassifierEvents_Event
	{
		/// <summary>
		/// Classifies the given document node inside the COM object. DispId 9 is the dispatch ID
		/// used when the method is called late-bound through IDispatch, so it must stay as the COM
		/// server defines it.
		/// </summary>
		[DispId(9), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Classify(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pDocNode);

		/// <summary>
		/// Passes a training set node to the COM object as an interface pointer, under dispatch ID
		/// 10.
		/// </summary>
		[DispId(10), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Train(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pTrainSet);

		/// <summary>
		/// Takes two sets in one call: the set to add to training first and the set to remove
		/// second. Swapping the arguments would add and remove the wrong sets.
		/// </summary>
		[DispId(11), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Retrain(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pAddTrainSet, 
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pRemoveTrainSet);

		/// <summary>
		/// Runs the COM object's test operation on a document set node, under dispatch ID 12.
		/// </summary>
		[DispId(12), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Test(
			[MarshalAs(UnmanagedType.Interface)] ICscDocNode pDocumentSet);

		/// <summary>
		/// The file name is marshalled as a BSTR and marked In, so it is only sent to the COM
		/// object and not passed back.
		/// </summary>
		[DispId(14), MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void Save(
			[In, MarshalAs(UnmanagedType.BStr)] string outputFileName);

		/// <summary>
		/// This member and the ones after it, up to DispId 40, take no arguments, return nothing
		/// and are flagged FHidden, so type library browsers do not list them. Their dispatch IDs
		/// still have to stay as declared.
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
		/// DispId 40 closes the run of hidden members that started at 17, one ID per member with no
		/// gaps.
		/// </summary>
		[DispId(40), TypeLibFunc(TypeLibFuncFlags.FHidden), 
		 MethodImpl(MethodImplOptions.InternalCall, 
		 MethodCodeType=MethodCodeType.Runtime)]
		public virtual extern void dummy40();
	}
}
