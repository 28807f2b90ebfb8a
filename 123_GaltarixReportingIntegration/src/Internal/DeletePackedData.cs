/*
 * Marks a packet as a delete request, which TAEnvSender carries out by BatchActionId.
 */
using System;

namespace Galtarix.Reporting.Integration.Internal
{
    [Serializable]
    class DeletePackedData : PackedData
    {
    }
}
