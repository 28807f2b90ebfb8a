/*
 * Lists script execution modes as an int-backed enum whose values follow declaration order,
 * CscScriptModeUnknown at 0 through CscScriptModeCorrection at 8.
 */
namespace Galtarix.Cascade.Project
{
	public enum CscScriptExecutionMode
	{
		CscScriptModeUnknown,
		CscScriptModeServer,
		CscScriptModeValidation,
		CscScriptModeServerDesign,
		CscScriptModeValidationDesign,
		CscScriptModeVerification,
		CscScriptModeVerificationDesign,
		CscScriptModeDocumentReview,
		CscScriptModeCorrection
	}
}
