/*
 * Int-backed enum: CscScriptEventTypeText is 0, CscScriptEventTypeDouble is 1 and
 * CscScriptEventTypeDate is 2, by declaration order.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscScriptFormatterEventType
	{
		CscScriptEventTypeText,
		CscScriptEventTypeDouble,
		CscScriptEventTypeDate
	}
}
