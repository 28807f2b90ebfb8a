/*
 * Carries one search text and its replacement as a serializable data contract.
 */
using System;
using System.Runtime.Serialization;

namespace Galtarix.QUANODOR
{
    // QUANODORDataContracts.XSDtoC#: <xsd:complexType name="SubstitutionPair">

    [DataContract]
    public class SubstitutionPair
    {
        [DataMember]
        public String SearchText { get; set; }
        [DataMember]
        public String ReplaceText { get; set; }

        public SubstitutionPair(String OriginalText, String ReplaceText)
        {
            SearchText = OriginalText;
            this.ReplaceText = ReplaceText;
        }

        /// <summary>
        /// DataContractSerializer bypasses both constructors when deserializing, so a member absent
        /// from the message stays null rather than empty.
        /// </summary>
        public SubstitutionPair()
            : base()
        {
            SearchText = "";
            ReplaceText = "";
        }
    }
}
