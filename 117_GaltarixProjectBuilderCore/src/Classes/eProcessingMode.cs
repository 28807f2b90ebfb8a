/*
 * Processing modes; Classify has value zero and is therefore the default.
 */
namespace Galtarix.ProjectBuilder.Core.Classes
{
	public enum eProcessingMode
	{
		Classify,
		Extract,
		ClassifyAndExtract
	}
}
