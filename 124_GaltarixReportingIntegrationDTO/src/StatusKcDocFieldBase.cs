/*
 * Holds one document field's status values, linked to a document status record by StatusKcDocKey,
 * and maps them three ways: to short element names for XmlSerializer, to the __ field names for
 * DataContract serialization, and to longer database column names through ColumnAttributes for the
 * ColumnInfo base. Thirteen values sit in public __ fields, each with a companion Specified flag;
 * the public properties read the field, and their setters raise the flag, so the flags record
 * which values were supplied. Two byte values reach XML through string wrapper properties that
 * accept either boolean or numeric text. Six further columns exist only as plain auto-properties.
 */
using System;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.DataLayer;
using System.Runtime.Serialization;
using System.Xml;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
    /// <summary>
    /// Only members marked DataMember take part in data-contract serialization: the public __
    /// fields and their flags, not the wrapper properties, the typed properties or the
    /// auto-properties at the end.
    /// </summary>
    [DataContract()]
    public class StatusKcDocFieldBase : ColumnInfo, IStatusKcDocField
    {
        #region Fields

        /// <summary>
        /// XmlSerializer pairs each element field with the XmlIgnore bool named after it plus
        /// Specified. It writes the element only when that bool is true, and sets the bool to true
        /// when it reads the element, so an unsupplied key is left out of the XML.
        /// </summary>
        [XmlElement("sta_kc_doc_fie_key")]
        [DataMember]
        public int __StatusKcDocFieldKey = -1;
        [XmlIgnore()]
        [DataMember]
        public bool __StatusKcDocFieldKeySpecified = false;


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


        [XmlElement("fie_nam")]
        [DataMember]
        public string __FieldName = String.Empty;
        [XmlIgnore()]
        [DataMember]
        public bool __FieldNameSpecified = false;


        [XmlElement("fie_col_nam")]
        [DataMember]
        public string __FieldColumnName = String.Empty;
        [XmlIgnore()]
        [DataMember]
        public bool __FieldColumnNameSpecified = false;


        /// <summary>
        /// With no initializer this starts false, and __IsDeletedSpecified stays false until the
        /// setter runs or the XML supplies is_del.
        /// </summary>
        [XmlElement("is_del")]
        [DataMember]
        public bool __IsDeleted;
        [XmlIgnore()]
        [DataMember]
        public bool __IsDeletedSpecified = false;


        /// <summary>
        /// Byte with default 2; it is XmlIgnore so that XML goes through
        /// __IsSystemExtractedAsString, while DataContract still carries the byte field itself.
        /// </summary>
        [XmlIgnore()]
        [DataMember]
        public byte __IsSystemExtracted = (byte)2;
        [XmlIgnore()]
        [DataMember]
        public bool __IsSystemExtractedSpecified = false;


        [XmlElement("fie_val")]
        [DataMember]
        public string __FieldValue = String.Empty;
        [XmlIgnore()]
        [DataMember]
        public bool __FieldValueSpecified = false;


        [XmlElement("copied_from_doc")]
        [DataMember]
        public string __CopiedFromDocId = String.Empty;
        [XmlIgnore()]
        [DataMember]
        public bool __CopiedFromDocIdSpecified = false;


        /// <summary>
        /// Like __RecogConfPerc and __KeyStrokesNum, this has no initializer and starts at 0,
        /// unlike the keys, which start at -1.
        /// </summary>
        [XmlElement("row_num")]
        [DataMember]
        public int __RowNum;
        [XmlIgnore()]
        [DataMember]
        public bool __RowNumSpecified = false;


        [XmlElement("rec_con_per")]
        [DataMember]
        public int __RecogConfPerc;
        [XmlIgnore()]
        [DataMember]
        public bool __RecogConfPercSpecified = false;


        [XmlIgnore()]
        [DataMember]
        public byte __TsfIsOrigValid = (byte)2;
        [XmlIgnore()]
        [DataMember]
        public bool __TsfIsOrigValidSpecified = false;


        [XmlElement("key_str_num")]
        [DataMember]
        public int __KeyStrokesNum;
        [XmlIgnore()]
        [DataMember]
        public bool __KeyStrokesNumSpecified = false;

        #endregion

        #region Properties

        /// <summary>
        /// ColumnAttributes gives each property a column name longer than its XML element; for
        /// example, FieldName is fie_nam in XML but field_name as a column. The setter marks
        /// Specified before storing, so any assignment, even one equal to the default, causes the
        /// element to be written.
        /// </summary>
        [XmlIgnore()]
        [ColumnAttributes("status_kc_doc_field_key", true, typeof(int), "int")]
        public int StatusKcDocFieldKey
        {
            get
            {
                return this.__StatusKcDocFieldKey;
            }
            set
            {
                this.__StatusKcDocFieldKeySpecified = true;
                this.__StatusKcDocFieldKey = value;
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
        [ColumnAttributes("field_name", true, typeof(string), "string")]
        public string FieldName
        {
            get
            {
                return this.__FieldName;
            }
            set
            {
                this.__FieldNameSpecified = true;
                this.__FieldName = value;
            }
        }


        /// <summary>
        /// The second ColumnAttributes argument is false here, as it is for is_deleted,
        /// copied_from_doc_id, recog_conf_perc, tsf_is_orig_valid and the six auto-properties; the
        /// remaining field-backed columns pass true.
        /// </summary>
        [XmlIgnore()]
        [ColumnAttributes("field_column_name", false, typeof(string), "string")]
        public string FieldColumnName
        {
            get
            {
                return this.__FieldColumnName;
            }
            set
            {
                this.__FieldColumnNameSpecified = true;
                this.__FieldColumnName = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("is_deleted", false, typeof(bool), "bool")]
        public bool IsDeleted
        {
            get
            {
                return this.__IsDeleted;
            }
            set
            {
                this.__IsDeletedSpecified = true;
                this.__IsDeleted = value;
            }
        }


        /// <summary>
        /// String view of __IsSystemExtracted for XML. The getter writes the byte's decimal text,
        /// for example "2" for the default. The setter first tries Boolean.TryParse, so "true"
        /// stores 1 and "False" stores 0. Otherwise, text that byte.TryParse accepts, such as "2",
        /// is converted again with XmlConvert.ToByte and stored. Text that neither parser accepts,
        /// such as "abc" or "300", leaves number at 0 from the failed TryParse, so 0 is stored.
        /// </summary>
        [XmlElement(ElementName = "is_sys_extract")]
        public string __IsSystemExtractedAsString
        {
            get
            {
                return this.__IsSystemExtracted.ToString();
            }
            // This setter does not change __IsSystemExtractedSpecified, whereas the
            // IsSystemExtracted property setter does.
            set
            {
                bool bit;
                if (Boolean.TryParse(value, out bit))
                {
                    this.__IsSystemExtracted = (byte)(bit ? 1 : 0);
                }
                else
                {

                    byte number;
                    if (byte.TryParse(value, out number))
                    {
                        number = XmlConvert.ToByte(value);
                    }
                    this.__IsSystemExtracted = number;
                }
            }
        }


        /// <summary>
        /// The setter stores the value before raising the flag, the reverse of the other setters'
        /// order, with the same end state.
        /// </summary>
        [XmlIgnore()]
        [ColumnAttributes("is_sys_extracted", true, typeof(byte), "byte")]
        public byte IsSystemExtracted
        {
            get
            {
                return this.__IsSystemExtracted;
            }
            set
            {
                this.__IsSystemExtracted = value;
                this.__IsSystemExtractedSpecified = true;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("field_value", true, typeof(string), "string")]
        public string FieldValue
        {
            get
            {
                return this.__FieldValue;
            }
            set
            {
                this.__FieldValueSpecified = true;
                this.__FieldValue = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("copied_from_doc_id", false, typeof(string), "string")]
        public string CopiedFromDocId
        {
            get
            {
                return this.__CopiedFromDocId;
            }
            set
            {
                this.__CopiedFromDocIdSpecified = true;
                this.__CopiedFromDocId = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("row_num", true, typeof(int), "int")]
        public int RowNum
        {
            get
            {
                return this.__RowNum;
            }
            set
            {
                this.__RowNumSpecified = true;
                this.__RowNum = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("recog_conf_perc", false, typeof(int), "int")]
        public int RecogConfPerc
        {
            get
            {
                return this.__RecogConfPerc;
            }
            set
            {
                this.__RecogConfPercSpecified = true;
                this.__RecogConfPerc = value;
            }
        }


        /// <summary>
        /// Parses text the same way as __IsSystemExtractedAsString, but for __TsfIsOrigValid:
        /// "true" gives 1, "false" gives 0, "1" gives 1 and unparsable text gives 0, while the
        /// default 2 is written out as "2".
        /// </summary>
        [XmlElement(ElementName = "tsf_is_ori_val")]
        public string __TsfIsOrigValidAsString
        {
            get
            {
                return this.__TsfIsOrigValid.ToString();
            }
            set
            {
                bool bit;
                if (Boolean.TryParse(value, out bit))
                {
                    this.__TsfIsOrigValid = (byte)(bit ? 1 : 0);
                }
                else
                {

                    byte number;
                    if (byte.TryParse(value, out number))
                    {
                        number = XmlConvert.ToByte(value);
                    }
                    this.__TsfIsOrigValid = number;
                }
            }
        }


        /// <summary>
        /// Its setter raises __TsfIsOrigValidSpecified, but the XML wrapper's setter does not.
        /// </summary>
        [XmlIgnore()]
        [ColumnAttributes("tsf_is_orig_valid", false, typeof(byte), "byte")]
        public byte TsfIsOrigValid
        {
            get
            {
                return this.__TsfIsOrigValid;
            }
            set
            {
                this.__TsfIsOrigValidSpecified = true;
                this.__TsfIsOrigValid = value;
            }
        }


        [XmlIgnore()]
        [ColumnAttributes("key_strokes_num", true, typeof(int), "int")]
        public int KeyStrokesNum
        {
            get
            {
                return this.__KeyStrokesNum;
            }
            set
            {
                this.__KeyStrokesNumSpecified = true;
                this.__KeyStrokesNum = value;
            }
        }

        // Staging columns that the ETL agent maps; messages no longer carry them.
        [XmlIgnore]
        [ColumnAttributes("conf_char_num", false, typeof(int), "int")]
        public int ConfCharNum { get; set; }
        /// <summary>
        /// These auto-properties have no __ field, no Specified flag and no DataMember, so neither
        /// serializer carries them, and their values come only from code that sets them.
        /// </summary>
        [XmlIgnore]
        [ColumnAttributes("tsf_corr_conf_char_num", false, typeof(int), "int")]
        public int TsfCorrConfCharNum { get; set; }
        [XmlIgnore]
        [ColumnAttributes("tsf_corr_inconf_char_num", false, typeof(int), "int")]
        public int TsfCorrInconfCharNum { get; set; }
        [XmlIgnore]
        [ColumnAttributes("tsf_incorr_conf_char_num", false, typeof(int), "int")]
        public int TsfIncorrConfCharNum { get; set; }
        [XmlIgnore]
        [ColumnAttributes("tsf_incorr_inconf_char_num", false, typeof(int), "int")]
        public int TsfIncorrInconfCharNum { get; set; }
        /// <summary>
        /// A plain bool that starts false, with no flag to tell an unset value from an explicit
        /// false.
        /// </summary>
        [XmlIgnore]
        [ColumnAttributes("tsf_is_changed", false, typeof(bool), "bool")]
        public bool TsfIsChanged { get; set; }


        #endregion
    }
}
