/*
 * Three ways to treat color images, implicitly numbered 0 to 2.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscColorImageTreatment
	{
		CscCITBinarize,
		CscCITProcess,
		CscCITIgnore,
	}
}
