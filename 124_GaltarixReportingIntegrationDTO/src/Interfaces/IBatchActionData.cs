/*
 * Shared batch action data: an action id string and an optional messages count.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IBatchActionData
    {
        #region Properties

        string BatchActionId { get; set; }

        Nullable<int> MessagesCount { get; set; }

        #endregion
    }
}
