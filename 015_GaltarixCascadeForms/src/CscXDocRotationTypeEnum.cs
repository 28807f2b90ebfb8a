/*
 * Rotation kinds 0 to 4, where 4 marks an unknown rotation.
 */
namespace Galtarix.Cascade.Forms {
	public enum CscXDocRotationTypeEnum : int {
		Csc_RT_NoRotation = 0,
		Csc_RT_Clockwise,
		Csc_RT_Counterclockwise,
		Csc_RT_Upsidedown,
		Csc_RT_Unknown
	}
}
