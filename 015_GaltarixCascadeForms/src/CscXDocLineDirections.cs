/*
 * Line direction as int values: 0 horizontal, 1 vertical.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocLineDirections : int
	{
		CscXDocLineDirectionHorizontal = 0, 
		CscXDocLineDirectionVertical = 1
	}
}
