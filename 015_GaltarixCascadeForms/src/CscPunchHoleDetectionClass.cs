/*
 * Declares a creatable COM class whose RemovePunchHoles call takes an ICscImage and hands back a
 * destination ICscImage through an out parameter.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Forms
{
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ComImport]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("46E374B4-C77A-4FA3-8A45-D9698B5D0AE0")]
	public class CscPunchHoleDetectionClass : ICscPunchHoleDetection, CscPunchHoleDetection
	{
		[DispId(1)]
		public virtual extern  void RemovePunchHoles([In][MarshalAs(UnmanagedType.Interface)] ICscImage pImage, [MarshalAs(UnmanagedType.Interface)] out ICscImage ppDestImage);
	}
}
