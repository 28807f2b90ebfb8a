/*
 * Describes one batch field value as the XML element bat_fie. BatchField sets the root name and
 * namespace, and BatchFieldBase holds the members. Each column is a property that raises its
 * Specified flag on set, backed by a public field further down that the serializer writes only
 * while that flag is true.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Xml.Serialization;
namespace Galtarix.Reporting.Integration.DTO {
    [Serializable, XmlType(Namespace="urn:www.galtarix.com/reporting/integration"), XmlRoot(Namespace="urn:www.galtarix.com/reporting/integration", ElementName="bat_fie")]
    public class BatchField:BatchFieldBase {
    }
    public class BatchFieldBase: ColumnInfo, Galtarix.Reporting.Integration.DTO.Interfaces.IBatchField, Galtarix.Reporting.Integration.DTO.Interfaces.IColumnInfo {
        // _Specified variables are added to support xml serialization
        [XmlIgnore]
        public bool __BatchFieldKeySpecified = false;

        /// <summary>
        /// Setting BatchFieldKey, even to the -1 default, raises the flag so bat_fie_key is
        /// written; assigning __BatchFieldKey directly does not.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("batch_field_key", true, typeof(int), "int")]
        public int BatchFieldKey {
            get { return this.__BatchFieldKey; }
            set {
                this.__BatchFieldKeySpecified = true;
                this.__BatchFieldKey = value;
            }
        }
        [XmlIgnore]
        public bool __KcBatchActionKeySpecified = false;

        /// <summary>
        /// Written as kc_bat_act_key only once its flag is raised.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("kc_batch_action_key", true, typeof(int), "int")]
        public int KcBatchActionKey {
            get { return this.__KcBatchActionKey; }
            set {
                this.__KcBatchActionKeySpecified = true;
                this.__KcBatchActionKey = value;
            }
        }
        [XmlIgnore]
        public bool __ParentAltKeySpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("parent_alt_key", true, typeof(string), "string")]
        public string ParentAltKey {
            get { return this.__ParentAltKey; }
            set {
                this.__ParentAltKeySpecified = true;
                this.__ParentAltKey = value;
            }
        }
        [XmlIgnore]
        public bool __FieldNameSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("field_name", true, typeof(string), "string")]
        public string FieldName {
            get { return this.__FieldName; }
            set {
                this.__FieldNameSpecified = true;
                this.__FieldName = value;
            }
        }
        [XmlIgnore]
        public bool __FieldValueSpecified = false;

        /// <summary>
        /// The field's value travels as fie_val beside its name in fie_nam; each has its own flag,
        /// so one can be sent without the other.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("field_value", true, typeof(string), "string")]
        public string FieldValue {
            get { return this.__FieldValue; }
            set {
                this.__FieldValueSpecified = true;
                this.__FieldValue = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("bat_fie_key")]
        public int __BatchFieldKey = -1;
        // XmlElement used for serialization
        [XmlElement("kc_bat_act_key")]
        public int __KcBatchActionKey = -1;
        // XmlElement used for serialization
        [XmlElement("par_alt_key")]
        public string __ParentAltKey = String.Empty;
        // XmlElement used for serialization
        [XmlElement("fie_nam")]
        public string __FieldName = String.Empty;
        // XmlElement used for serialization
        [XmlElement("fie_val")]
        public string __FieldValue = String.Empty;
    }
}
