using System;
using System.ServiceModel;

namespace Galtarix.SAL.Inf
{
    /******************************************************************************/
    /// <summary>Defines the WCF subsystem license server interface.</summary>
    /// <include file="SALicSrvInterface.Doc.xml" path="doc/type[@name=&quot;SALicSrvInterface&quot;]/*" />
    /******************************************************************************/
    [ServiceContract(Namespace="http://Server.SAL.Galtarix.com")]
    public interface ISALicInterface
    { 
        /******************************************************************************/
        /// <summary>Returns an error code to indicate the server is alive and well.
        /// Also returns the boot order Guid.</summary>
        /// <include file="SALicSrvInterface.Doc.xml" path="doc/method[@name=&quot;ISALicSrvInterface#Ping&quot;]/*" />
        /******************************************************************************/
        [OperationContract]
        Guid Ping();

        /******************************************************************************/
        /// <summary>Acquire the license server key to which the client will connect.
        /// Note that exceptions thrown on server-side are caught using
        /// SALicSrvWcfHandlingBehavior and converted to an
        /// SALicSrvExceptionWcf. See also SalService.</summary>
        /// <include file="SALicSrvInterface.Doc.xml" path="doc/method[@name=&quot;ISALicSrvInterface#GetLicSrvKeyWithException&quot;]/*" />
        /******************************************************************************/
        [OperationContract]
        void GetLicSrvKeyWithException(string                    strHost, 
                                       string                    strName,
                                       ref long                  lLicServerKey,
                                       ref Guid                  oBootGuid,
                                       ref SALicSrvExceptionWcf  ex);

        /******************************************************************************/
        /// <summary>Method to allow the client to take an action.</summary>
        /// <include file="SALicSrvInterface.Doc.xml" path="doc/method[@name=&quot;ISALicSrvInterface#ExecuteWithException&quot;]/*" />
        /******************************************************************************/
        [OperationContract]
        void ExecuteWithException(long                     lLicServerKey,
                                  Guid                     oBootGuid,
                                  int                      eOperation,
                                  object[]                 oArgArray,
                                  ref object               oReturn,
                                  ref object[]             oRefArgArray,
                                  ref SALicSrvExceptionWcf ex);

        /******************************************************************************/
        /// <summary>Used to retrieve license information. See also <see cref="SALicenseInfo"/>.</summary>
        /// <include file="SALicSrvInterface.Doc.xml" path="doc/method[@name=&quot;ISALicSrvInterface#GetLicenseInfo&quot;]/*" />
        /******************************************************************************/
        [OperationContract]
        void GetLicenseInfo( long                     lLicServerKey,
                             Guid                     oBootGuid,
                             int                      eOperation,
                             object[]                 oArgArray,
                             ref object               oReturn,
                             ref object[]             oRefArgArray,
                             ref SALicenseInfo        licInfo,
                             ref SALicSrvExceptionWcf ex);
    }

    /******************************************************************************/
    /// <summary>Indicates the way in which a client should respond to a non-fatal exception.</summary>
    /// <include file="SALicSrvInterface.Doc.xml" path="doc/type[@name=&quot;SALicClientErrResponse&quot;]/*" />
    /******************************************************************************/
    public enum SALicClientErrResponseEnum
    {
        /******************************************************************************/
        /// <summary>The client user may retry without reconfiguring the subsystem.</summary>
        /******************************************************************************/
        Retry = 0,

        /******************************************************************************/
        /// <summary>The client has to "reconnect" to a server, e.g. call GetLicServerKey.</summary>
        /******************************************************************************/
        Reconnect,

        /******************************************************************************/
        /// <summary>The client should retry another license server, it may work.</summary>
        /******************************************************************************/
        RetryNextServer,

        /******************************************************************************/
        /// <summary>If there are such servers, retry, else pass the exception.</summary>
        /******************************************************************************/
        ThrowIfNoAvailableServers,

        /******************************************************************************/
        /// <summary>The client should consider a human is required to configure the subsystem server.
        /// A client should never actually try to reconfigure the server license, but should indicate
        /// that the condition exists. If you see this return value, it probably means you should be
        /// using a license tool or installer to add existing license info to the server.</summary>
        /// <include file="SALicSrvInterface.Doc.xml" path="doc/fieldvalue[@enum=&quot;SALicClientErrResponse&quot;][@name=&quot;Throw&quot;]/*" />
        /******************************************************************************/
        Throw
    }
}
