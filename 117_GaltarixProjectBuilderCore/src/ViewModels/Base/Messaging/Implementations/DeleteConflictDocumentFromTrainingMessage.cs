namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations
{
    /// <summary>
    /// Asks for the document with this file name to be deleted from the training set.
    /// </summary>
    public class DeleteConflictDocumentFromTrainingMessage : MessageBase
    {
        public DeleteConflictDocumentFromTrainingMessage(string fileName)
        {
            FileName = fileName;
        }

        public string FileName { get; set; }
    }
}
