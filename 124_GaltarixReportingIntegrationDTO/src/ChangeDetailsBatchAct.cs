/*
 * Describes one batch-level change entry as the XML element cha_det_bat_act, the item type that
 * BatchEditBase lists under cha_det_bat_act_list. ChangeDetailsBatchAct fixes the root name and
 * namespace, and ChangeDetailsBatchActBase holds the members. Each member is a property that
 * raises a Specified flag on set, over a public field the serializer writes only while that flag
 * is true. BatchEditKey uses the same batch_edit_key column name as BatchEdit.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Xml.Serialization;
namespace Galtarix.Reporting.Integration.DTO {
    [Serializable, XmlType(Namespace="urn:www.galtarix.com/reporting/integration"), XmlRoot(Namespace="urn:www.galtarix.com/reporting/integration", ElementName="cha_det_bat_act")]
    public class ChangeDetailsBatchAct:ChangeDetailsBatchActBase {
    }
    public class ChangeDetailsBatchActBase: ColumnInfo, Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsBatchAct, Galtarix.Reporting.Integration.DTO.Interfaces.IColumnInfo {
        // _Specified variables are added to support xml serialization
        [XmlIgnore]
        public bool __ChangeDetailsBatchActKeySpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("change_details_batch_act_key", true, typeof(int), "int")]
        public int ChangeDetailsBatchActKey {
            get { return this.__ChangeDetailsBatchActKey; }
            set {
                this.__ChangeDetailsBatchActKeySpecified = true;
                this.__ChangeDetailsBatchActKey = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("cha_det_bat_act_key")]
        public int __ChangeDetailsBatchActKey = -1;
        [XmlIgnore]
        public bool __BatchEditKeySpecified = false;

        /// <summary>
        /// Holds the batch_edit_key column also declared on BatchEdit; left at -1 and unflagged,
        /// bat_edi_key is not written.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("batch_edit_key", true, typeof(int), "int")]
        public int BatchEditKey {
            get { return this.__BatchEditKey; }
            set {
                this.__BatchEditKeySpecified = true;
                this.__BatchEditKey = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("bat_edi_key")]
        public int __BatchEditKey = -1;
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
        // XmlElement used for serialization
        [XmlElement("par_alt_key")]
        public string __ParentAltKey = String.Empty;
        // XmlElement used for serialization
        [XmlElement("act_typ")]
        public int __ActionType = 0;
        /// <summary>
        /// Action type defaults to 0, so an explicit 0 reaches the XML only because the setter
        /// raises this flag.
        /// </summary>
        [XmlIgnore]
        public bool __ActionTypeSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("action_type", true, typeof(int), "int")]
        public int ActionType {
            get { return this.__ActionType; }
            set {
                this.__ActionTypeSpecified = true;
                this.__ActionType = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("is_int")]
        public bool __IsInteractive = false;
        /// <summary>
        /// Since __IsInteractive defaults to false, this flag is the only way to tell an explicit
        /// false from an unset value; setting the property to false still writes is_int.
        /// </summary>
        [XmlIgnore]
        public bool __IsInteractiveSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("is_interactive", true, typeof(bool), "bool")]
        public bool IsInteractive {
            get { return this.__IsInteractive; }
            set {
                this.__IsInteractiveSpecified = true;
                this.__IsInteractive = value;
            }
        }
        [XmlIgnore]
        public bool __ActionDatetimeSpecified = false;

        /// <summary>
        /// Unlike BatchEdit's action time, this column passes true as its ColumnAttributes flag;
        /// the field keeps DateTime.MinValue until set.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("action_datetime", true, typeof(DateTime), "DateTime")]
        public DateTime ActionDatetime {
            get { return this.__ActionDatetime; }
            set {
                this.__ActionDatetimeSpecified = true;
                this.__ActionDatetime = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("act_dat")]
        public DateTime __ActionDatetime = DateTime.MinValue;
        // XmlElement used for serialization
        [XmlElement("seq_num")]
        public int __SequenceNum = 0;
        /// <summary>
        /// Sequence number defaults to 0 and is written as seq_num only after the property is set
        /// or the element is read.
        /// </summary>
        [XmlIgnore]
        public bool __SequenceNumSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("sequence_num", true, typeof(int), "int")]
        public int SequenceNum {
            get { return this.__SequenceNum; }
            set {
                this.__SequenceNumSpecified = true;
                this.__SequenceNum = value;
            }
        }
        [XmlIgnore]
        public bool __CommentsSpecified = false;

        /// <summary>
        /// Comments is the only column here with a false ColumnAttributes flag; a null value raises
        /// the flag but is still omitted by the serializer.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("comments", false, typeof(string), "string")]
        public string Comments {
            get { return this.__Comments; }
            set {
                this.__CommentsSpecified = true;
                this.__Comments = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("comments")]
        public string __Comments = String.Empty;
    }
}
