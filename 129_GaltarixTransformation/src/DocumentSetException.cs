using System;

namespace Galtarix.Transformation
{
    /// <summary>
    /// A document set or its storage cannot do what was asked; the message says why.
    /// </summary>
    [Serializable]
    public class DocumentSetException : Exception
    {
        public DocumentSetException(string message) : base(message)
        {
        }

        public DocumentSetException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
