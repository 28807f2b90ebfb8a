/*
 * Parameterless message class adding no data of its own to MessageBase.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations
{
    public class SaveCurrentlyEditedXDocumentMessage : MessageBase
    {
        public SaveCurrentlyEditedXDocumentMessage()
        {
        }
    }
}
