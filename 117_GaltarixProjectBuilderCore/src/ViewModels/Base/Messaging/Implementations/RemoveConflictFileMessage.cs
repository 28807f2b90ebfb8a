/*
 * Message class bundling a dialog service, a list of field-level conflicts and a
 * remaining-conflict count, each set by the constructor and still publicly settable afterwards.
 */
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.Shared;
using System.Collections.Generic;

namespace Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations
{
    public class RemoveConflictFileMessage : MessageBase
    {
        public IProjectBuilderDialogService DialogService { get; set; }

        public List<FieldLevelConflict> ConflictList { get; set; }

        public int RemainingConflictsCount { get; set; }


        /// <summary>
        /// The list is stored by reference, so later changes by the sender show through
        /// ConflictList.
        /// </summary>
        public RemoveConflictFileMessage(IProjectBuilderDialogService dialogService, List<FieldLevelConflict> conflictList, int remainingConflictsCount)
        {
            DialogService = dialogService;
            ConflictList = conflictList;
            RemainingConflictsCount = remainingConflictsCount;
        }
    }
}
