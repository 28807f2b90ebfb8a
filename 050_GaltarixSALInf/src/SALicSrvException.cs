/*
 * Builds the licensing server's exceptions. Each public constructor composes the message text
 * through GetErrorString, hands it to the SAException constructor that takes a source object, and
 * then records how the client should react. GetErrorString(int, string) looks up the text for the
 * error number and passes it to GetErrorString(string, string), which adds the optional detail and
 * the local host name. No format arguments reach the base class, so Message returns the composed
 * text unformatted, behind the module prefix. The client response is serialized alongside the base
 * fields.
 */
using System;
using System.Runtime.Serialization;

namespace Galtarix.SAL.Inf
{
    /******************************************************************************/
    /// <summary>Exposes the properties and methods of the <b>SALicSrvException</b> object. This object
    /// provides information about errors and information generated from subsystem
    /// licensing operations.</summary>
    /// <include file="SALicSrvException.Doc.xml" path="doc/type[@name=&quot;SALicSrvException&quot;]/*" />
    [Serializable]
    public class SALicSrvException : SAException
    {
        /// <include file="SALicSrvException.Doc.xml" path="doc/property[@name=&quot;LicenseServerExceptionClientResponse&quot;]/*" />
        /******************************************************************************/
        public SALicClientErrResponseEnum ClientResponse
        {
            get 
            { 
                // Set once by a constructor or restored by the serialization constructor; nothing
                // changes it afterwards.
                return m_eClientResponse; 
            }
        }

        /// <summary>
        /// The first two constructors pass this to the base as the module ID, so their Message
        /// begins with this text followed by a colon and a space.
        /// </summary>
        private const string cm_strPrefix         = "SALicSrv";
        /// <summary>
        /// Resource key of the format string that receives the host name as its only format
        /// argument.
        /// </summary>
        private const string cm_strResourceServerName = "ServerNameFormat";

        /******************************************************************************/
        /// <summary>Constructs an SALicSrvException object.</summary>
        /******************************************************************************/
        public SALicSrvException(object                  oSource, 
                                 int                     nError, 
                                 SALicClientErrResponseEnum eClientResponse) : base(cm_strPrefix, 
                                                                                    oSource, 
                                                                                    nError,
                                                                                    GetErrorString(nError, ""))
        {
            // Assigned in the body because the base constructor call has no parameter for it.
            this.m_eClientResponse = eClientResponse;
        }

        /******************************************************************************/
        /// <summary>Constructs an SALicSrvException object.</summary>
        /******************************************************************************/
        public SALicSrvException(object                  oSource, 
                                 int                     nError,
                                 SALicClientErrResponseEnum eClientResponse,
                                 string                  strInfo) : base(cm_strPrefix,
                                                                         oSource, 
                                                                         nError,
                                                                         GetErrorString(nError, strInfo))
        {
            this.m_eClientResponse = eClientResponse;
        }

        /******************************************************************************/
        /// <summary>Constructs an SALicSrvException object.</summary>
        /******************************************************************************/
        public SALicSrvException(object                  oSource, 
                                 int                     nError,
                                 SALicClientErrResponseEnum eClientResponse,
                                 string                  strMessage, 
                                 string                  strInfo) : base("", oSource, nError,
                                                                         GetErrorString(strMessage, strInfo))
        {
            // The empty module ID makes GetModuleID return an empty prefix, so Message shows only
            // the composed text. The text comes from strMessage instead of a resource lookup by
            // error number.
            this.m_eClientResponse = eClientResponse;
        }
        
        /******************************************************************************/
        /// <summary>Returns error text from the message string.</summary>
        /******************************************************************************/
        protected static string GetErrorString(int nError, string strInfo)
        {
            // A new resource manager is created on every call. The text found for nError becomes
            // the message that the overload below extends.
            return GetErrorString((new SALicSrvRes()).GetString(nError), strInfo);
        }
        
        /******************************************************************************/
        /// <summary>Returns error text from the message string.</summary>
        /******************************************************************************/
        protected static string GetErrorString(string strMessage, string strInfo)
        {
             string strToReturn = strMessage;
             
             // strInfo is read without a null check, so callers pass an empty string when there is
             // no detail, as the three-argument constructor does.
             if (0 != strInfo.Length)
             {
                 // With message "Key refused" and info "expired", this gives "Key refused
                 // (expired)" before the host name text is appended.
                 strToReturn += " (" + strInfo + ")";
             }
             
             // Server name is for troubleshooting purposes
             strToReturn += String.Format((new SALicSrvRes()).GetString(cm_strResourceServerName), 
                System.Net.Dns.GetHostName());

             // The result reaches the base with null format arguments, so braces in the info or
             // the host name are never parsed as placeholders by Message.
             return strToReturn;
        }

        /******************************************************************************/
        // Runtime
        /******************************************************************************/

        private SALicClientErrResponseEnum m_eClientResponse;
        
        /******************************************************************************/
        /// <summary>Deserializes SALicSrvException.
        /// </summary>
        /******************************************************************************/
        protected SALicSrvException(SerializationInfo oInfo, StreamingContext oContext) : base (oInfo, oContext)
        {
            // Read with GetInt32 under the same key that GetObjectData writes, because the enum is
            // stored as its int value.
            m_eClientResponse = (SALicClientErrResponseEnum)oInfo.GetInt32("m_eClientResponse");
        }

        /******************************************************************************/
        /// <summary>Serializes SALicSrvException.</summary>
        /******************************************************************************/
        public override void GetObjectData(SerializationInfo oInfo, StreamingContext oContext) 
        {
            // Base fields are written first, matching the deserializing constructor, which lets
            // the base read its fields before this type's value.
            base.GetObjectData(oInfo, oContext);
            oInfo.AddValue("m_eClientResponse", (int)m_eClientResponse);
        }
    }
}
