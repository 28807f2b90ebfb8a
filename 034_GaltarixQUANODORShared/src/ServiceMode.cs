/*
 * Two serializable service modes with explicit values; zero matches neither.
 */
using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.Shared
{
    public enum ServiceMode
    {
        [EnumMember]
        Normal = 1,

        [EnumMember]
        Restricted = 2
    }
}
