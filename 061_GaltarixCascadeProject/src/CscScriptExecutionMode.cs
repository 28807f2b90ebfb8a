namespace Galtarix.Cascade.Project
{
    /// <summary>
    /// Values are shared with native code as plain integers, so existing numbers must not change;
    /// new modes go at the end.
    /// </summary>
    public enum CscScriptExecutionMode
    {
        /// <summary>
        /// Zero is what an unset field reads as, hence Unknown.
        /// </summary>
        CscScriptModeUnknown = 0,
        CscScriptModeServer = 1,
        CscScriptModeValidation = 2,
        CscScriptModeServerDesign = 3,
        CscScriptModeValidationDesign = 4,
        CscScriptModeVerification = 5,
        CscScriptModeVerificationDesign = 6,
        CscScriptModeDocumentReview = 7,
        CscScriptModeCorrection = 8
    }
}
