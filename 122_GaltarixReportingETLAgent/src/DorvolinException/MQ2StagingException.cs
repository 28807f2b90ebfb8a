using System;

namespace Galtarix.Reporting.ETLAgent.DorvolinException
{
    /// <summary>
    /// A step of moving queued messages into the staging database failed; the inner exception
    /// holds the cause.
    /// </summary>
    internal class MQ2StagingException : Exception
    {
        public MQ2StagingException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
    }
}
