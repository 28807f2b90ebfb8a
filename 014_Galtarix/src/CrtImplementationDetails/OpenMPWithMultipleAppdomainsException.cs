/*
 * Defines a serializable exception type with no data of its own; the protected constructor
 * restores base state during deserialization.
 */
using System;
using System.Runtime.Serialization;

namespace CrtImplementationDetails {

    [Serializable]
    class OpenMPWithMultipleAppdomainsException : Exception
    {
        public OpenMPWithMultipleAppdomainsException()
        {
        }

        protected OpenMPWithMultipleAppdomainsException(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }

}
