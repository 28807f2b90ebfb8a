using System;
using System.Reflection;
using System.Runtime.Serialization;
using System.Text;
namespace Galtarix.SAL.Inf
{
    /******************************************************************************/
    /// <summary>Exposes the <b>SAException</b> type, which (unless subclassed) is thrown by
    /// Galtarix C# services and interfaces objects using standard C# exception passing procedures.</summary>
    /// <include file="SAException.Doc.xml" path="doc/type[@name=&quot;SAException&quot;]/*" />
    [Serializable]
    public class SAException : System.Exception, ISerializable
    {
        /******************************************************************************/
        /// <summary>A copy constructor.</summary>
        /******************************************************************************/
        public SAException(SAException oDorvolinExc) : this(oDorvolinExc.MessageUnformatted, oDorvolinExc.MessageArguments, oDorvolinExc) {}

        /******************************************************************************/
        /// <summary>A constructor to change the message string and to pass the message formatting arguments.</summary>
        /******************************************************************************/
        public SAException(string strMessage, object[] oArgArray, SAException oDorvolinExc) : this(oDorvolinExc.ModuleID, oDorvolinExc.Error, strMessage, oArgArray, oDorvolinExc) {}

        /// <summary>
        /// Error number carried by the exception. The serialization constructor and GetObjectData
        /// read and write it by the key "m_nError", so renaming the field also changes the stored
        /// format.
        /// </summary>
        protected internal int      m_nError;
        /// <summary>
        /// Nothing in this class assigns the line number except the deserializing constructor. It
        /// is still written out, so the key stays part of the serialized shape.
        /// </summary>
        protected internal int      m_nLineNumber;
        protected internal object[] m_oaMessageArguments;
        /// <summary>
        /// Starts as an empty string so that GetModuleID can read Length without a null check. A
        /// constructor passed a null module ID still overwrites it, and Message then fails when
        /// GetModuleID calls Length.
        /// </summary>
        protected          string   m_strModuleID = "";

        /// <summary>
        /// The arguments are kept apart from the message text, and Message formats them only when
        /// it is read. A mismatch between placeholders and arguments therefore shows up on reading
        /// Message, not when the exception is built.
        /// </summary>
        public SAException(string strModuleID, int nError, string strMessage, object[] oArgArray, System.Exception oExc) : base(strMessage, oExc) 
        {
            m_strModuleID        = strModuleID;
            m_nError             = nError;
            m_oaMessageArguments = oArgArray;
        }

        public SAException(string   strModuleID, 
                           string   strSource, 
                           int      nError,
                           string   strMessage, 
                           object[] oArgArray, 
                           System.Exception oExc): base(strMessage, oExc) 
        {
            // The assignment goes through the overridden Source. Its getter falls back to the
            // inner exception's Source only when this value is null or empty.
            this.Source	         = strSource;
            m_strModuleID        = strModuleID;
            m_nError             = nError;
            m_oaMessageArguments = oArgArray;
        }

        public SAException(string strModuleID, 
                           int    nError,
                           string strMessage): this(strModuleID, null, nError, strMessage, null) {}

        public SAException(string strModuleID, 
                           object oSource, 
                           int    nError,
                           string strMessage): this(strModuleID, oSource, nError, strMessage, null) {}

        public SAException(string strModuleID, 
                           int    nError,
                           string strMessage, 
                           object[] oArgArray): this(strModuleID, null, nError, strMessage, oArgArray) {}

        public SAException(string   strModuleID, 
                           object   oSource, 
                           int      nError,
                           string   strMessage, 
                           object[] oArgArray) : base(strMessage) 
        {
            // Only the type's full name is stored, never the object itself, so a source object
            // that cannot be serialized does not stop the exception from being serialized.
            if (null != oSource) 
            {
                Source = oSource.GetType().FullName;
            }
            
            m_strModuleID        = strModuleID;
            m_nError             = nError;
            m_oaMessageArguments = oArgArray;
        }

        /// <summary>
        /// The base message is the inner exception's formatted Message, and it already carries the
        /// inner module prefix. The arguments are not copied, so Message only adds this module's
        /// prefix in front and does not format the text a second time.
        /// </summary>
        public SAException(string strModuleID, SAException oExc): base(oExc.Message, oExc) 
        {
            m_strModuleID        = strModuleID;
            m_nError             = oExc.Error;
            m_oaMessageArguments = null;
        }

        public SAException(string strModuleID, System.Exception oExc): base(oExc.Message, oExc) 
        {
            m_strModuleID = strModuleID;

			// A COMException carries its HRESULT in ErrorCode, so that value becomes the error
			// number.
			if (oExc is System.Runtime.InteropServices.COMException)
			{
				m_nError = ((System.Runtime.InteropServices.COMException) oExc).ErrorCode;
			}
			else
			{
				// This is this exception's own HResult, not the inner exception's, so any other
				// wrapped exception gets the generic HResult of this type rather than a code taken
				// from the cause.
				m_nError = HResult;
			}

            m_oaMessageArguments = null;
        }            

        /******************************************************************************/
        /// <summary>Deserializes SAException.
        /// </summary>
        /******************************************************************************/
        protected SAException(SerializationInfo oInfo, StreamingContext oContext) : base(oInfo, oContext) 
        {
            // The keys must match the ones GetObjectData writes. A stream without one of them
            // makes the corresponding Get call throw during deserialization.
            m_strModuleID	     = oInfo.GetString("m_strModuleID");
            m_nError 	         = oInfo.GetInt32("m_nError");
            m_nLineNumber	     = oInfo.GetInt32("m_nLineNumber");
            m_oaMessageArguments = (object[])oInfo.GetValue("m_oaMessageArguments", typeof(object[]));
        }

        /******************************************************************************/
        /// <summary>Serializes SAException.</summary>
        /******************************************************************************/
        public override void GetObjectData(SerializationInfo oInfo, StreamingContext oContext) 
        {
            // The base data is written first so that the Exception fields round-trip through
            // base(oInfo, oContext) in the deserializing constructor.
            base.GetObjectData(oInfo, oContext);
            oInfo.AddValue("m_strModuleID", m_strModuleID);
            oInfo.AddValue("m_nError", m_nError);
            oInfo.AddValue("m_nLineNumber", m_nLineNumber);
            oInfo.AddValue("m_oaMessageArguments", m_oaMessageArguments, typeof(object[]));
        }


	    /******************************************************************************/
        /// <summary>The error number that is associated with the message.</summary>
        /// <include file="SAException.Doc.xml" path="doc/property[@name=&quot;Error&quot;]/*" />
	    /******************************************************************************/
	    public int Error
	    {
		    get
		    {
			    return m_nError;
		    }
	    }

	    /******************************************************************************/
        /// <summary>The module ID of the class, which threw the exception.</summary>
	    /******************************************************************************/
	    public string ModuleID
	    {
		    get
		    {
			    return m_strModuleID;
		    }
	    }

        /******************************************************************************/
        /// <summary>The unformatted exception message without the message number.</summary>
        /// <include file="SAException.Doc.xml" path="doc/property[@name=&quot;MessageUnformatted&quot;]/*" />
        /******************************************************************************/
        public string MessageUnformatted
        {
            get
            {
                // This reads the raw stored text, which has no module prefix and no formatting,
                // unlike the overridden Message.
                return base.Message;
            }
        }

        /******************************************************************************/
        /// <summary>Returns the exception message with the message number formatted at the front.</summary>
        /// <include file="SAException.Doc.xml" path="doc/property[@name=&quot;MessageWithNumber&quot;]/*" />
        /******************************************************************************/
        public string MessageWithNumber
        {
            get
            {
                // Example: with Error 5 and Message "SALicSrv: text", this gives "[5] SALicSrv:
                // text".
                return "[" + Error + "] " + Message;
            }
        }

        /******************************************************************************/
        /// <summary>Returns the exception message's formatting parameter array.</summary>
        /// <include file="SAException.Doc.xml" path="doc/property[@name=&quot;MessageArguments&quot;]/*" />
        /******************************************************************************/
        public object[] MessageArguments
        {
            get
            {
                return (object[])this.m_oaMessageArguments;
            }
        }

		public virtual MethodBase TargetSiteInternal
		{
			get
			{
				// The fallback to the inner exception covers a wrapper that was created but never
				// thrown, since only a thrown exception records its own target site.
				MethodBase targetSite = TargetSite;

				if(targetSite == null && InnerException != null)
				{
					targetSite = InnerException.TargetSite;
				}

				return targetSite;
			}
		}
		
		// Message Overload
		public override string Message
		{
		    get
		    {
			    // When there are no arguments, the text is returned unformatted, so braces in it
			    // are shown literally. When there are arguments, the module prefix is part of the
			    // format string too, so braces in the module ID would be read as placeholders.
			    if(m_oaMessageArguments == null)
			    {
                    /******************************************************************************/
                    // Return the message as is.
                    /******************************************************************************/
				    return GetModuleID() + base.Message;
			    }
			    else
			    {
				    /******************************************************************************/
                    // Format the message using the message format arguments.
                    /******************************************************************************/
                    // Throws exception => Format arguments were passed out of order or incorrectly.
                    // Resolution: make sure to pass the format arguments in order
                    // and don't skip any of the format arguments
                    // i.e. if message is "{0}: {3} {1} {2}", you need to pass
                    // 4 format arguments {0}, {1}, {2}, {3}.
				    return new StringBuilder().AppendFormat(GetModuleID() +
                        base.Message, this.m_oaMessageArguments).ToString();
			    }
		    }
		}

		public override string StackTrace
		{
			get
			{
				string stackTrace = base.StackTrace;

				// A wrapper that was never thrown has no trace of its own, so the inner
				// exception's trace is shown instead.
				if ((stackTrace == null || stackTrace.Length <= 0) && InnerException != null)
				{
					stackTrace = InnerException.StackTrace;
				}

				return stackTrace;
			}
		}

		// Source overload 
		public override string Source
		{
			get
			{
				string source = base.Source;

				if ((source == null || source.Length <= 0) && InnerException != null)
				{
					source = InnerException.Source;
				}

				return source;
			}
		}

        /******************************************************************************/
        // Return a module ID string.
        /******************************************************************************/
        protected string GetModuleID()
        {
            // Example: module ID "SALicSrv" gives the prefix "SALicSrv: ". An empty ID gives no
            // prefix at all, which is how a caller passing "" suppresses it.
            if (m_strModuleID.Length > 0)
            {
                return m_strModuleID + ": ";
            }
            return "";
        }
    }
}
