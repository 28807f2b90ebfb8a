/*
 * Line styles numbered 0 to 3, with 0 a normal line.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocLineTypes : int
	{
		CscXDocLineTypeNormal = 0, 
		CscXDocLineTypeDotted = 1, 
		CscXDocLineTypeSlashed = 2, 
		CscXDocLineTypeDoubleSlashed = 3
	}
}
