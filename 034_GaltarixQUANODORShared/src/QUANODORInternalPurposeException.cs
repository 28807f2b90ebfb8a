using System;

namespace Galtarix.QUANODOR.Shared
{
    /// <summary>
    /// Should be used only when there is an exception that must not be visible from the exterior.
    /// </summary>
    public class QUANODORInternalPurposeException : ApplicationException
    {
        public QUANODORInternalPurposeException(string message)
            : base(message)
        {
        }

        public QUANODORInternalPurposeException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
    }
}
