/*
 * A SOAP client for the reporting web service, with the message types it sends and receives. Each
 * call hands its single request object to SoapHttpClientProtocol.Invoke. Because the calls are
 * document/literal and bare, that object becomes the whole SOAP body, and the response element is
 * read back into the declared return type. The types below carry the XmlSerializer attributes that
 * shape those bodies. Their element names, including the repeated arrays, must match what the
 * service expects.
 */
namespace Galtarix.Reporting.Integration.co {
    using System.Web.Services;
    using System.Web.Services.Description;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;

    /// <summary>
    /// SOAP client of the reporting web service (WSA): bulk sending of messages, their receiving and
    /// confirmation, and a ping.
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [WebServiceBinding(Name = "WSABinding", Namespace = WSAService.Ns)]
    public class WSAService : SoapHttpClientProtocol {
        /// <summary>
        /// One namespace serves three purposes: the SOAPAction prefix of every method, the
        /// namespace of the binding, and the namespace of every type and element below.
        /// </summary>
        internal const string Ns = "http://www.vendor.example/2011/Coho";

        public WSAService() {
            // The default endpoint comes from the application settings. A caller that needs
            // another endpoint has to set Url after construction.
            this.Url = global::Galtarix.Reporting.Integration.Properties.Settings.Default.Galtarix_Reporting_Integration_localhost_KCIC_AEF_MCService;
        }

        [SoapDocumentMethod(Ns + "/BulkSend2", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("BulkSend2Response", Namespace = Ns)]
        public BulkSend2Response BulkSend2([XmlElement(Namespace = Ns)] BulkSend2 BulkSend2) {
            // Invoke returns the deserialized out-values as an array, and in the bare style the
            // response element is its first item.
            return (BulkSend2Response)this.Invoke("BulkSend2", new object[] { BulkSend2 })[0];
        }

        [SoapDocumentMethod(Ns + "/Ping", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("ok", Namespace = Ns)]
        public ok Ping([XmlElement(Namespace = Ns)] pingrequest pingrequest) {
            return (ok)this.Invoke("Ping", new object[] { pingrequest })[0];
        }

        [SoapDocumentMethod(Ns + "/ReceiveMessages2", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("Messages2", Namespace = Ns)]
        public Messages2 ReceiveMessages2([XmlElement(Namespace = Ns)] GetMessages2 GetMessages2) {
            return (Messages2)this.Invoke("ReceiveMessages2", new object[] { GetMessages2 })[0];
        }

        [SoapDocumentMethod(Ns + "/ConfirmMessages2", Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Bare)]
        [return: XmlElement("ok", Namespace = Ns)]
        public ok ConfirmMessages2([XmlElement(Namespace = Ns)] ConfirmInfo2 ConfirmInfo2) {
            return (ok)this.Invoke("ConfirmMessages2", new object[] { ConfirmInfo2 })[0];
        }
    }

    /// <summary>
    /// One message: its function name and either the encrypted body or inline XML.
    /// </summary>
    [XmlType(Namespace = WSAService.Ns)]
    public class reportdata {
        public string function;
        /// <summary>
        /// On the wire the bytes travel as base64 text.
        /// </summary>
        [XmlElement(DataType = "base64Binary")]
        public byte[] compressed;
        /// <summary>
        /// An XmlElement field accepts any XML element, so inline content passes through without a
        /// schema type.
        /// </summary>
        public System.Xml.XmlElement data;
    }

    [XmlType(Namespace = WSAService.Ns)]
    public class BulkSend2 {
        public int messages;
        /// <summary>
        /// With XmlElement on an array, each item is written as a repeated "entries" element
        /// directly inside BulkSend2, without a wrapping element.
        /// </summary>
        [XmlElement("entries")]
        public reportdata[] entries;
    }

    [XmlType(Namespace = WSAService.Ns)]
    public class BulkSend2Response {
        public int ok;
    }

    [XmlType(Namespace = WSAService.Ns)]
    public class pingrequest {
    }

    [XmlType(Namespace = WSAService.Ns)]
    public class ok {
    }

    [XmlType(Namespace = WSAService.Ns)]
    public class GetMessages2 {
        public int maxentries;
        /// <summary>
        /// This uses XmlSerializer's Specified pattern. maxentries is written only when this flag
        /// is true, so a request left at the defaults sends no maxentries element at all.
        /// </summary>
        [XmlIgnore]
        public bool maxentriesSpecified;
    }

    /// <summary>
    /// Received messages; Corr[i] identifies Data[i] when confirming.
    /// </summary>
    [XmlType(Namespace = WSAService.Ns)]
    public class Messages2 {
        /// <summary>
        /// Corr and Data are two separate repeated element lists, and only their positions pair
        /// them.
        /// </summary>
        [XmlElement("Corr")]
        public string[] Corr;
        [XmlElement("Data")]
        public reportdata[] Data;
    }

    [XmlType(Namespace = WSAService.Ns)]
    public class ConfirmInfo2 {
        [XmlElement("Corr")]
        public string[] Corr;
        public Action Action;
        public int BreakCode;
        /// <summary>
        /// BreakCode is written only when this flag is true; otherwise the element is left out,
        /// even if BreakCode holds a value.
        /// </summary>
        [XmlIgnore]
        public bool BreakCodeSpecified;
    }
}
