/*
 * Carries a RepositoryError code plus an optional string detail, such as an assembly name or an
 * inner exception message, that callers read through Parameter.
 */
using System;

namespace Galtarix.TransConf.Repository.Interface
{
    public class RepositoryConnectorFactoryException : RepositoryException
    {
        /// <summary>
        /// Stays empty unless the message-and-param constructor sets it.
        /// </summary>
        private readonly string _param = String.Empty;

        public RepositoryConnectorFactoryException(RepositoryError error, string message, Exception innerException)
            : base(error, message, innerException)
        { }

        public RepositoryConnectorFactoryException(RepositoryError error, string message, string param)
            : base(error, message) { _param = param; }

        public RepositoryConnectorFactoryException(RepositoryError error)
            : base(error, String.Empty) { }

        public string Parameter
        {
            get { return _param; }
        }
    }
}
