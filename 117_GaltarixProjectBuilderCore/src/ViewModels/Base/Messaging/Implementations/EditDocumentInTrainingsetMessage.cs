/*
 * Message class adding no data of its own beyond MessageBase.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations
{
    public class EditDocumentInTrainingsetMessage : MessageBase
    {
        public EditDocumentInTrainingsetMessage()
        {
        }
    }
}
