using System;
using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Klasse/Typ der Exception.
    /// </summary>
    [DataContract]
    public enum eExceptionClass
    {
        /// <summary>
        /// The attributes stand before the doc comments, so these summaries are not attached to the
        /// members.
        /// </summary>
        [EnumMember]
        /// <summary>
        /// Unbekannt
        /// </summary>
        Unknown = 0,

        /// <summary>
        /// The numeric values are part of the serialized contract and must stay fixed.
        /// </summary>
        [EnumMember]
        /// <summary>
        /// Server nicht gefunden
        /// </summary>
        EndpointNotFoundException = 1,

        [EnumMember]
        /// <summary>
        /// Sicherheit
        /// </summary>
        SecurityAccessDeniedException = 2
    }
}
