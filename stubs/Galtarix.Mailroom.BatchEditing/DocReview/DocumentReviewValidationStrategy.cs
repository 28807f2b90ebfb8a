// Stand-in for the maker's batch-editing library (Galtarix.Mailroom.BatchEditing): document review's validation
// strategy. Document review checks the edited batch with its own consistency rules after each edit, so the batch
// editing does not validate the documents itself.
namespace Galtarix.Mailroom.BatchEditing.DocReview
{
    public class DocumentReviewValidationStrategy : IValidationStrategy
    {
        public bool ValidateEditedDocuments { get { return false; } }
    }
}
