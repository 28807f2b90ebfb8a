using System;


namespace Galtarix.Reporting.ETLAgent.DorvolinException
{
    /// <summary>
    /// This exception is used for Service Stop event notification
    /// </summary>
    internal class ServiceStoppingException : Exception
    {
        /// <summary>
        /// Create a new instance of ServiceStoppingException exception
        /// </summary>
        public ServiceStoppingException()
            : base("Manual service stop requested ... Interupting execution ...")
        {
        }
    }
}
