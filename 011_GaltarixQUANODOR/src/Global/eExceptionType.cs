using System;
using System.Runtime.Serialization;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// Typ der Exception: Fatal oder nicht? Expected heißt, dass in weiterer Folge ein DisconnectAndCleanup ausgeführt wird.
    /// </summary>
    [DataContract]
    public enum eExceptionType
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
        /// The lower-case member names are the serialized names, so renaming one changes the
        /// contract.
        /// </summary>
        [EnumMember]
        /// <summary>
        /// DisconnectAndCleanup folgt
        /// </summary>
        expected = 1,

        [EnumMember]
        /// <summary>
        /// Exception ist fatal; DisconnectAndCleanup wird nicht ausgeführt
        /// </summary>
        fatal = 2
    }
}
