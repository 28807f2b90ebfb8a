/*
 * Message class carrying whether a conflict was resolved, plus the conflict file name, an id and a
 * field name, all set by the constructor.
 */
namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations
{
    public class ResolveConflictMessage : MessageBase
    {
        public string ConflictFileName { get; set; }

        public bool Resolved { get; set; }

        public string Id { get; set; }

        public string FieldName { get; set; }


        /// <summary>
        /// The resolved flag comes first here, unlike the property order.
        /// </summary>
        public ResolveConflictMessage(bool resolved, string conflictFileName, string id, string fieldName)
        {
            ConflictFileName = conflictFileName;
            Resolved = resolved;
            Id = id;
            FieldName = fieldName;
        }
    }
}
