using System;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Maps each instance role to its localized display name.
    /// </summary>
    public static class eInstanceTypeToString
    {
        /// <summary>
        /// Liefert die Beschreibung für ein eInstanceType-Enum
        /// </summary>
        /// <param name="value">Der Typ des Server-Node(s)</param>
        /// <returns>Die textuelle Beschreibung dazu</returns>
        public static string GetInstanceTypeDescription(Enum value)
        {
            // Das Enum wird auf eInstanceType gecastet.
            eInstanceType instanceTypeValue = (eInstanceType)value;

            // The cast does not check the type, so an argument that is not an eInstanceType throws
            // an invalid cast exception before the switch is reached.
            switch (instanceTypeValue)
            {
                case eInstanceType.LoadBalancer:
                    return Global_lng.LoadBalancer;
                case eInstanceType.MasterNode:
                    return Global_lng.MasterNode;
                case eInstanceType.SlaveNode:
                    return Global_lng.SlaveNode;
                case eInstanceType.StandaloneServer:
                    return Global_lng.StandaloneServer;
                // Values outside the four defined roles, combined flag values included, throw
                // here.
                default:
                    // Unbekannter Server Typ
                    throw new Exception("Unknown server type");
            }
        }
    }
}
