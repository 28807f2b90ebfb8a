namespace Galtarix.Capture.Modules
{
    public enum ModuleType
    {
        DocumentReview,
        Correction,
        Validation,
        Verification,
    }

    /// <summary>
    /// Undefined is the first member, so a default or uninitialised CloseMode reads as Undefined
    /// rather than Close.
    /// </summary>
    public enum CloseMode
    {
        Undefined,
        Close,
        Reject,
        Suspend,
        // The names under which document review (037) sets them.
        closeRelease = Close,
        closeReject = Reject,
        closeSuspend = Suspend
    }
}
