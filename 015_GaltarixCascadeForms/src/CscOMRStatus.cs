/*
 * Readings an OMR box can have, numbered 0 to 3 in declared order.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscOMRStatus: int
	{
		Checked,
		UnChecked,
		Filled,
		NotKnown
	}
}
