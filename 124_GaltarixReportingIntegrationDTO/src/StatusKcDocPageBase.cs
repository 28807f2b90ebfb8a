/*
 * Holds one page's status within a document status record and maps it to short XML element names
 * for XmlSerializer, to the __ field names for DataContract serialization, and to database column
 * names through ColumnAttributes. Each of the six values sits in a public __ field with an
 * XmlIgnore Specified flag; the properties read the field, and their setters raise the flag, so
 * XmlSerializer writes only the values that were set or read from XML.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using System.Xml;
using System.Xml.Serialization;
using System.Runtime.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
    /// <summary>
    /// Only the DataMember fields and flags are carried by data-contract serialization; the
    /// ColumnAttributes properties are not.
    /// </summary>
    [DataContract()]
    public class StatusKcDocPageBase : ColumnInfo, IStatusKcDocPage
    {
        #region Fields

        /// <summary>
        /// Starts at -1 until assigned; because -1 can be assigned too,
        /// __StatusKcDocPageKeySpecified is what shows whether a key was supplied.
        /// </summary>
        [XmlElement("sta_kc_doc_pag_key")]
        [DataMember]
        public int __StatusKcDocPageKey = -1;
        [XmlIgnore()]
        [DataMember]
        public bool __StatusKcDocPageKeySpecified = false;


        [XmlElement("sta_kc_doc_key")]
        [DataMember]
        public int __StatusKcDocKey = -1;
        [XmlIgnore()]
        [DataMember]
        public bool __StatusKcDocKeySpecified = false;


        [XmlElement("par_alt_key")]
        [DataMember]
        public string __ParentAltKey = String.Empty;
        [XmlIgnore()]
        [DataMember]
        public bool __ParentAltKeySpecified = false;


        [XmlElement("pag_id")]
        [DataMember]
        public string __PageId = String.Empty;
        [XmlIgnore()]
        [DataMember]
        public bool __PageIdSpecified = false;


        [XmlElement("ori_pag_id")]
        [DataMember]
        public string __OriginalPageId = String.Empty;
        [XmlIgnore()]
        [DataMember]
        public bool __OriginalPageIdSpecified = false;


        /// <summary>
        /// Serialized as i_doc_num in XML but mapped to the in_doc_position column, with a default
        /// of -1.
        /// </summary>
        [XmlElement("i_doc_num")]
        [DataMember]
        public int __InDocPosition = -1;
        [XmlIgnore()]
        [DataMember]
        public bool __InDocPositionSpecified = false;

        #endregion

        #region Properties

        /// <summary>
        /// The setter marks Specified before storing, so even assigning the default value causes
        /// the element to be written.
        /// </summary>
        [XmlIgnore()]
        [ColumnAttributes("status_kc_doc_page_key", true, typeof(int), "int")]
        public int StatusKcDocPageKey
        {
            get
            {
                return this.__StatusKcDocPageKey;
            }
            set
            {
                this.__StatusKcDocPageKeySpecified = true;
                this.__StatusKcDocPageKey = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("status_kc_doc_key", true, typeof(int), "int")]
        public int StatusKcDocKey
        {
            get
            {
                return this.__StatusKcDocKey;
            }
            set
            {
                this.__StatusKcDocKeySpecified = true;
                this.__StatusKcDocKey = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("parent_alt_key", true, typeof(string), "string")]
        public string ParentAltKey
        {
            get
            {
                return this.__ParentAltKey;
            }
            set
            {
                this.__ParentAltKeySpecified = true;
                this.__ParentAltKey = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("page_id", true, typeof(string), "string")]
        public string PageId
        {
            get
            {
                return this.__PageId;
            }
            set
            {
                this.__PageIdSpecified = true;
                this.__PageId = value;
            }
        }


        /// <summary>
        /// OriginalPageId and InDocPosition pass false as the second ColumnAttributes argument; the
        /// other four properties pass true.
        /// </summary>
        [XmlIgnore()]
        [ColumnAttributes("original_page_id", false, typeof(string), "string")]
        public string OriginalPageId
        {
            get
            {
                return this.__OriginalPageId;
            }
            set
            {
                this.__OriginalPageIdSpecified = true;
                this.__OriginalPageId = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("in_doc_position", false, typeof(int), "int")]
        public int InDocPosition
        {
            get
            {
                return this.__InDocPosition;
            }
            set
            {
                this.__InDocPositionSpecified = true;
                this.__InDocPosition = value;
            }
        }


        #endregion
    }
}
