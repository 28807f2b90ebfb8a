/*
 * Carries a licensing server exception through WCF calls as a data contract. The copying
 * constructor snapshots the exception's public values into data members. ToSAException turns a
 * received copy back into an exception.
 */
using System.Runtime.Serialization;

namespace Galtarix.SAL.Inf
{
    /// <summary>
    /// The WCF implementation of SALicSrvException.
    /// Parameters passed to the exception need to be serializeable,
    /// and this needs to be a DataContract as well.
    /// </summary>
    [DataContract (Namespace = "http://Galtarix.SAL.Server/KnownTypes/1.0")]
    public class SALicSrvExceptionWcf
    {
        [DataMember]
        public int					Error;
        [DataMember]
        public object[]				MessageArguments;
        [DataMember]
        public string				ModuleID = "";
        [DataMember]
        public string				Message = "";
        [DataMember]
        public string				Source = "";
        [DataMember]
        public string				StackTrace = "";
        /// <summary>
        /// Stays Reconnect when the object is made through the parameterless constructor and never
        /// filled.
        /// </summary>
        [DataMember]
        public SALicClientErrResponseEnum ClientResponse = SALicClientErrResponseEnum.Reconnect;
        
        public SALicSrvExceptionWcf(SALicSrvException ex)
        {
            // Message is the text after the exception's own module prefix and formatting have been
            // applied.
            Message = ex.Message;
            Source = ex.Source;
            StackTrace = ex.StackTrace;
            MessageArguments = ex.MessageArguments;
            Error = ex.Error;
            ModuleID = ex.ModuleID;
            ClientResponse = ex.ClientResponse;
        }

        // Required for Serialization
        public SALicSrvExceptionWcf()
        {
        }

        public SAException ToSAException()
        {
            // Builds a plain SAException with no inner exception. ClientResponse and StackTrace
            // are not passed into it.
            return new SAException(ModuleID,
                                   Source,
                                   Error,
                                   Message,
                                   MessageArguments,
                                   null);
        }
        
    }
}
