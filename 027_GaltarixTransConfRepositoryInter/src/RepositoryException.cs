using System;

namespace Galtarix.TransConf.Repository.Interface
{
    /// <summary>
    /// Exception thrown by TransformationRepository implementations
    /// </summary>
    public class RepositoryException : Exception
    {
        /// <summary>
        /// The TransConfRepository Exception that occurred
        /// </summary>
        public RepositoryError Error { get; }

        /// <summary>
        /// Exception thrown by TransformationRepository implementations with a custom message
        /// </summary>
        /// <param name="error">The Error that occurred</param>
        /// <param name="message">The custom message to present to the user</param>
        /// <param name="innerException">The inner exception or null</param>
        public RepositoryException(RepositoryError error, string message, Exception innerException)
            : base(message, innerException)
        {
            // Error lets callers branch on the failure without parsing the message.
            Error = error;
        }

        /// <summary>
        /// Exception thrown by TransformationRepository implementations with a custom message
        /// </summary>
        /// <param name="error">The Error that occurred</param>
        /// <param name="message">The custom message to present to the user</param>
        public RepositoryException(RepositoryError error, string message)
            : base(message)
        {
            // Same as above, for failures with no underlying exception to chain.
            Error = error;
        }
    }
}
