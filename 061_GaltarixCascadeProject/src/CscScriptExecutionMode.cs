/*
 * Enumerates script execution modes as int values 0 to 16. The alias names reuse an earlier
 * member's value, so they compare equal to it and cannot appear as separate cases in one switch.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscScriptExecutionMode
    {
        /// <summary>
        /// Zero is also what an uninitialised field of this type holds.
        /// </summary>
        CscScriptModeUnknown = 0,
        CscScriptModeServer = 1,
        CscScriptModeValidation = 2,
        CscScriptModeServerDesign = 3,
        CscScriptModeValidationDesign = 4,
        CscScriptModeVerification = 5,
        CscScriptModeVerificationDesign = 6,
        CscScriptModeDocumentReview = 7,
        CscScriptModeCorrection = 8,
        // Further names that callers use.
        ServerMode = CscScriptModeServer,
        ValidationMode = CscScriptModeValidation,
        VerificationMode = CscScriptModeVerification,
        ReviewMode = CscScriptModeDocumentReview,
        eclScriptValidation = CscScriptModeValidation,
        eclScriptVerification = CscScriptModeVerification,
        /// <summary>
        /// Values from here on are new, numbered on from 8.
        /// </summary>
        eclScriptTesting = 9,
        cscScriptExecutionModeStandard = 10,
        cscScriptExecutionModeEnableEvents = 11,
        cscScriptExecutionModeCheckpoints = 12,
        cscScriptExecutionBasic = 13,
        SEM_ScriptLine = 14,
        STATIC_CodeAndSubclasses = 15,
        eScriptExecutionAllRemote = 16
    }
}
