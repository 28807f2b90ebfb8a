/*
 * Enum of the two kinds of event source, document or folder.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscScriptValidationEventType
    {
        /// <summary>
        /// As the first member with no initializer it has the value 0. Folder is 1.
        /// </summary>
        CscScriptEventTypeDocument,
        CscScriptEventTypeFolder
    }
}
