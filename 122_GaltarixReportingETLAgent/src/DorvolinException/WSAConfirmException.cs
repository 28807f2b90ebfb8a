using System;

namespace Galtarix.Reporting.ETLAgent.DorvolinException
{
    /// <summary>
    /// Confirming, delaying or rejecting received messages at the web service failed; the messages
    /// are to be confirmed again later.
    /// </summary>
    internal class WSAConfirmException : Exception
    {
        public WSAConfirmException(Exception innerException)
            : base("Could not confirm the messages at the web service.", innerException)
        {
        }
    }
}
