namespace Galtarix.Reporting.Common
{
    /// <summary>
    /// What was done to a document or batch in a session, stored as bit flags in the session_type
    /// columns of the warehouse (see LookupSessionType). The two named kinds of session that the
    /// field aggregation counts are the capture session (recognition only) and the indexing
    /// session (validation only).
    /// </summary>
    internal enum SessionType
    {
        None = 0,
        Recognition = 1,
        Validation = 2,
        Classification = 4,
        Correction = 8,
        DocReview = 16,

        GALTARIX_CAPTURE = Recognition,
        INDEXING = Validation
    }
}
