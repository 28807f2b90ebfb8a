/*
 * Starts at 1, so the default value 0 has no named member.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscPlanarConfig: int
	{
		CscPlanarConfigContig = 1,
		CscPlanarConfigSeparate
	}
}
