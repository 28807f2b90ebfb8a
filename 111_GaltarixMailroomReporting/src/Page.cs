using Galtarix.Reporting.Integration;

namespace Galtarix.Mailroom.Reporting
{
    /// <summary>
    /// Rejection state of one page, keyed by its GUID; as the reporting document's page, its Id is
    /// the GUID.
    /// </summary>
    internal class Page : IPage
    {
        private string _originalPageId = "";

        internal bool IsRejected { get; private set; }
        internal string RejectionNote { get; private set; }
        internal string GUID { get; private set; }

        internal Page(string pageGUID)
        {
            RejectionNote = "";
            GUID = pageGUID;
        }

        internal void Reject(string rejectionNote)
        {
            IsRejected = true;
            RejectionNote = rejectionNote;
        }

        /// <summary>
        /// RejectionNote is kept; only the flag is cleared.
        /// </summary>
        internal void Unreject()
        {
            IsRejected = false;
        }

        string IPage.Id
        {
            get { return GUID; }
            set { GUID = value; }
        }

        string IPage.OriginalPageId
        {
            get { return _originalPageId; }
            set { _originalPageId = value; }
        }
    }
}
