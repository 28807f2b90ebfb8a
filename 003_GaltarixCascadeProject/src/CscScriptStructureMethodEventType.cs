/*
 * Int-backed enum with Document at 0 and Folder at 1, by declaration order.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscScriptStructureMethodEventType
	{
		CscScriptStructureMethodEventTypeDocument,
		CscScriptStructureMethodEventTypeFolder
	}
}
