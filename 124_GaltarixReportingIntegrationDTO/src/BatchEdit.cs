/*
 * Holds one batch edit record for XML exchange. BatchEdit supplies the bat_edi root element and
 * namespace, and BatchEditBase carries every member. Each scalar column follows one pattern: a
 * public property whose setter raises a matching Specified flag, backed by a public field that the
 * XmlSerializer actually writes. The serializer pairs each __X field with __XSpecified, so the
 * field's element is written only while that flag is true; the flag is raised by the property
 * setter or by reading the element from XML. Six child lists of change-detail records are exposed
 * twice, as concrete lists for the serializer and through Get/Set methods typed by interface.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
namespace Galtarix.Reporting.Integration.DTO {
    /// <summary>
    /// The empty subclass only fixes the root element name bat_edi and the namespace. Serialize and
    /// deserialize this type rather than BatchEditBase, which has no XmlRoot, so its root element
    /// would be named after the class.
    /// </summary>
    [Serializable, XmlType(Namespace="urn:www.galtarix.com/reporting/integration"), XmlRoot(Namespace="urn:www.galtarix.com/reporting/integration", ElementName="bat_edi")]
    public class BatchEdit:BatchEditBase {
    }
    /// <summary>
    /// Sits on ColumnInfo and implements IBatchEdit, IColumnInfo and IBatchActionData. Each column
    /// property carries a ColumnAttributes entry holding a column name, a flag, a CLR type and a
    /// type name string.
    /// </summary>
    public class BatchEditBase: ColumnInfo, Galtarix.Reporting.Integration.DTO.Interfaces.IBatchEdit, Galtarix.Reporting.Integration.DTO.Interfaces.IColumnInfo, Galtarix.Reporting.Integration.DTO.Interfaces.IBatchActionData {

			#region ChangeDetails Methods List

        /// <summary>
        /// Stays null until it is first read through the serializer-facing property below, which
        /// creates it on demand.
        /// </summary>
        [XmlIgnore]
        private List<ChangeDetailsDocAct> __ChangeDetailsDocActList;
        /// <summary>
        /// Builds a new list of the stored items cast to the interface. Adding to or removing from
        /// the result leaves the stored list unchanged, though the items themselves are shared.
        /// Because it reads through the property, a missing list gives an empty result rather than
        /// null.
        /// </summary>
        public List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsDocAct> GetChangeDetailsDocActList() {
            return this.____ChangeDetailsDocActList.OfType<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsDocAct>().ToList();
        }
        /// <summary>
        /// Keeps only entries that are ChangeDetailsDocAct instances; other implementations of the
        /// interface and null entries are dropped without error. Example: three items, one of them
        /// another IChangeDetailsDocAct class, leave two stored. A null argument throws from
        /// OfType.
        /// </summary>
        public void SetChangeDetailsDocActList(List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsDocAct> list) {
            this.____ChangeDetailsDocActList = list.OfType<ChangeDetailsDocAct>().ToList();
        }

        /// <summary>
        /// Written as a cha_det_doc_act_list wrapper holding one cha_det_doc_act element per item.
        /// The getter never returns null, so an empty wrapper is written when there are no items.
        /// </summary>
        [XmlArray("cha_det_doc_act_list"), XmlArrayItem("cha_det_doc_act")]
        public List<ChangeDetailsDocAct> ____ChangeDetailsDocActList {
            get {
                if(this.__ChangeDetailsDocActList == null) {
                    this.__ChangeDetailsDocActList = new List<ChangeDetailsDocAct>();
                }
                return this.__ChangeDetailsDocActList;
            }
            // Assigning null is accepted; the next read replaces it with a fresh empty list.
            set { this.__ChangeDetailsDocActList = value; }
        }
        /// <summary>
        /// Backing list for page-level change records, created lazily like the document list.
        /// </summary>
        [XmlIgnore]
        private List<ChangeDetailsPageAct> __ChangeDetailsPageActList;
        /// <summary>
        /// Returns a separate interface-typed copy; it is empty, not null, when nothing was stored.
        /// </summary>
        public List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsPageAct> GetChangeDetailsPageActList() {
            return this.____ChangeDetailsPageActList.OfType<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsPageAct>().ToList();
        }
        /// <summary>
        /// Silently drops entries that are not ChangeDetailsPageAct, along with nulls.
        /// </summary>
        public void SetChangeDetailsPageActList(List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsPageAct> list) {
            this.____ChangeDetailsPageActList = list.OfType<ChangeDetailsPageAct>().ToList();
        }

        /// <summary>
        /// Serialized as cha_det_pag_act_list with cha_det_pag_act items, and is never null when
        /// read.
        /// </summary>
        [XmlArray("cha_det_pag_act_list"), XmlArrayItem("cha_det_pag_act")]
        public List<ChangeDetailsPageAct> ____ChangeDetailsPageActList {
            get {
                if(this.__ChangeDetailsPageActList == null) {
                    this.__ChangeDetailsPageActList = new List<ChangeDetailsPageAct>();
                }
                return this.__ChangeDetailsPageActList;
            }
            set { this.__ChangeDetailsPageActList = value; }
        }
        /// <summary>
        /// Unlike the column members, this value has no Specified flag.
        /// </summary>
        [XmlIgnore]
        private string __BatchActionId;
        /// <summary>
        /// Written as batch_action_id whenever it is not null, and shares its name with
        /// BatchAbandon's member through IBatchActionData.
        /// </summary>
        [XmlElement("batch_action_id")]
        public string BatchActionId {
            get { return this.__BatchActionId; }
            set { this.__BatchActionId = value; }
        }

        // we will wrap it in nullable to make accessing Message count easier
        [XmlElement("message_count")]
        private int __MessagesCount;

        // wrap in a nullable to easy null checking
        [XmlIgnore]
        public int? MessagesCount {
            // Only positive counts come back as numbers, so a stored 0 or -1 reads as null and a
            // count of zero cannot be told apart from no count. Example: set 5 and read 5; set 0
            // and read null.
            get {
                if(this.__MessagesCount > 0)
                    return this.__MessagesCount;
                else
                    return null;
            }
            // Null is stored as -1, which the getter turns back into null. Any other value,
            // negatives included, is stored exactly as given.
            set {
                if(value.HasValue)
                    this.__MessagesCount = (int)value;
                else
                    this.__MessagesCount = -1;
            }
        }

        /// <summary>
        /// Backing list for batch-level change records, the ChangeDetailsBatchAct items defined
        /// alongside this class.
        /// </summary>
        [XmlIgnore]
        private List<ChangeDetailsBatchAct> __ChangeDetailsBatchActList;
        /// <summary>
        /// Copies the stored batch-level items into a new interface-typed list, so changes to the
        /// result's membership do not reach this record.
        /// </summary>
        public List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsBatchAct> GetChangeDetailsBatchActList() {
            return this.____ChangeDetailsBatchActList.OfType<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsBatchAct>().ToList();
        }
        /// <summary>
        /// Stores only ChangeDetailsBatchAct instances from the given list; other implementations
        /// and nulls are lost.
        /// </summary>
        public void SetChangeDetailsBatchActList(List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsBatchAct> list) {
            this.____ChangeDetailsBatchActList = list.OfType<ChangeDetailsBatchAct>().ToList();
        }

        /// <summary>
        /// Serialized as cha_det_bat_act_list with cha_det_bat_act items; the getter creates the
        /// list if it is absent.
        /// </summary>
        [XmlArray("cha_det_bat_act_list"), XmlArrayItem("cha_det_bat_act")]
        public List<ChangeDetailsBatchAct> ____ChangeDetailsBatchActList {
            get {
                if(this.__ChangeDetailsBatchActList == null) {
                    this.__ChangeDetailsBatchActList = new List<ChangeDetailsBatchAct>();
                }
                return this.__ChangeDetailsBatchActList;
            }
            set { this.__ChangeDetailsBatchActList = value; }
        }
        /// <summary>
        /// Backing list for folder-level change records, null until first read.
        /// </summary>
        [XmlIgnore]
        private List<ChangeDetailsFolderAct> __ChangeDetailsFolderActList;
        public List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsFolderAct> GetChangeDetailsFolderActList() {
            return this.____ChangeDetailsFolderActList.OfType<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsFolderAct>().ToList();
        }
        public void SetChangeDetailsFolderActList(List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsFolderAct> list) {
            // Entries that are not ChangeDetailsFolderAct are discarded without error.
            this.____ChangeDetailsFolderActList = list.OfType<ChangeDetailsFolderAct>().ToList();
        }

        /// <summary>
        /// Written as cha_det_fol_act_list with cha_det_fol_act items.
        /// </summary>
        [XmlArray("cha_det_fol_act_list"), XmlArrayItem("cha_det_fol_act")]
        public List<ChangeDetailsFolderAct> ____ChangeDetailsFolderActList {
            get {
                if(this.__ChangeDetailsFolderActList == null) {
                    this.__ChangeDetailsFolderActList = new List<ChangeDetailsFolderAct>();
                }
                return this.__ChangeDetailsFolderActList;
            }
            set { this.__ChangeDetailsFolderActList = value; }
        }
        /// <summary>
        /// Backing list for field-level change records, null until first read.
        /// </summary>
        [XmlIgnore]
        private List<ChangeDetailsFieldAct> __ChangeDetailsFieldActList;
        public List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsFieldAct> GetChangeDetailsFieldActList() {
            return this.____ChangeDetailsFieldActList.OfType<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsFieldAct>().ToList();
        }
        public void SetChangeDetailsFieldActList(List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsFieldAct> list) {
            // Entries that are not ChangeDetailsFieldAct are discarded without error.
            this.____ChangeDetailsFieldActList = list.OfType<ChangeDetailsFieldAct>().ToList();
        }

        [XmlArray("cha_det_fie_act_list"), XmlArrayItem("cha_det_fie_act")]
        public List<ChangeDetailsFieldAct> ____ChangeDetailsFieldActList {
            get {
                if(this.__ChangeDetailsFieldActList == null) {
                    this.__ChangeDetailsFieldActList = new List<ChangeDetailsFieldAct>();
                }
                return this.__ChangeDetailsFieldActList;
            }
            set { this.__ChangeDetailsFieldActList = value; }
        }
        /// <summary>
        /// Backing list for general change records, null until first read.
        /// </summary>
        [XmlIgnore]
        private List<ChangeDetailsGeneralAct> __ChangeDetailsGeneralActList;
        public List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsGeneralAct> GetChangeDetailsGeneralActList() {
            return this.____ChangeDetailsGeneralActList.OfType<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsGeneralAct>().ToList();
        }
        public void SetChangeDetailsGeneralActList(List<Galtarix.Reporting.Integration.DTO.Interfaces.IChangeDetailsGeneralAct> list) {
            this.____ChangeDetailsGeneralActList = list.OfType<ChangeDetailsGeneralAct>().ToList();
        }

        /// <summary>
        /// Written as cha_det_gen_act_list with cha_det_gen_act items; after this region the class
        /// holds only scalar columns.
        /// </summary>
        [XmlArray("cha_det_gen_act_list"), XmlArrayItem("cha_det_gen_act")]
        public List<ChangeDetailsGeneralAct> ____ChangeDetailsGeneralActList {
            get {
                if(this.__ChangeDetailsGeneralActList == null) {
                    this.__ChangeDetailsGeneralActList = new List<ChangeDetailsGeneralAct>();
                }
                return this.__ChangeDetailsGeneralActList;
            }
            set { this.__ChangeDetailsGeneralActList = value; }
        }
#endregion

        // _Specified variables are added to support xml serialization
        [XmlIgnore]
        public bool __BatchEditKeySpecified = false;

        /// <summary>
        /// Setting the key through this property, even to -1, raises __BatchEditKeySpecified so
        /// bat_edi_key is written. Assigning __BatchEditKey directly leaves the flag false, and the
        /// serializer then omits the element.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("batch_edit_key", true, typeof(int), "int")]
        public int BatchEditKey {
            get { return this.__BatchEditKey; }
            set {
                // Once raised, the flag is never lowered by this class, so a value cannot be
                // withdrawn from the output through the property.
                this.__BatchEditKeySpecified = true;
                this.__BatchEditKey = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("bat_edi_key")]
        public int __BatchEditKey = -1;
        /// <summary>
        /// Decides whether bat_edi_id is written; while it is false, even a non-empty __BatchEditId
        /// stays out of the XML.
        /// </summary>
        [XmlIgnore]
        public bool __BatchEditIdSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("batch_edit_id", true, typeof(string), "string")]
        public string BatchEditId {
            get { return this.__BatchEditId; }
            set {
                this.__BatchEditIdSpecified = true;
                this.__BatchEditId = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("bat_edi_id")]
        public string __BatchEditId = String.Empty;
        /// <summary>
        /// Unlike the keys, this defaults to 0, so an unset status and a status of 0 are the same
        /// in memory; only __EtlJobStatusSpecified tells them apart.
        /// </summary>
        [XmlElement("etl_job_sta")]
        public int __EtlJobStatus = 0;
        [XmlIgnore]
        public bool __EtlJobStatusSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("etl_job_status", true, typeof(int), "int")]
        public int EtlJobStatus {
            get { return this.__EtlJobStatus; }
            set {
                this.__EtlJobStatusSpecified = true;
                this.__EtlJobStatus = value;
            }
        }
        /// <summary>
        /// Flag for etl_job_key; the -1 default appears in the XML only after the property is set.
        /// </summary>
        [XmlIgnore]
        public bool __EtlJobKeySpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("etl_job_key", true, typeof(int), "int")]
        public int EtlJobKey {
            get { return this.__EtlJobKey; }
            set {
                this.__EtlJobKeySpecified = true;
                this.__EtlJobKey = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("etl_job_key")]
        public int __EtlJobKey = -1;
        /// <summary>
        /// Flag for ses_pro_id, raised by the SessionProductId setter or by the element arriving in
        /// XML.
        /// </summary>
        [XmlIgnore]
        public bool __SessionProductIdSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_product_id", true, typeof(int), "int")]
        public int SessionProductId {
            get { return this.__SessionProductId; }
            set {
                this.__SessionProductIdSpecified = true;
                this.__SessionProductId = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_pro_id")]
        public int __SessionProductId = -1;
        /// <summary>
        /// Flag for ses_mac_nam; an unset machine name keeps String.Empty and is not written.
        /// </summary>
        [XmlIgnore]
        public bool __SessionMachineNameSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_machine_name", true, typeof(string), "string")]
        public string SessionMachineName {
            get { return this.__SessionMachineName; }
            set {
                this.__SessionMachineNameSpecified = true;
                this.__SessionMachineName = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_mac_nam")]
        public string __SessionMachineName = String.Empty;
        /// <summary>
        /// Flag for ses_mod, paired with the __SessionModule field below the property.
        /// </summary>
        [XmlIgnore]
        public bool __SessionModuleSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_module", true, typeof(string), "string")]
        public string SessionModule {
            get { return this.__SessionModule; }
            set {
                this.__SessionModuleSpecified = true;
                this.__SessionModule = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_mod")]
        public string __SessionModule = String.Empty;
        /// <summary>
        /// Flag for ses_mod_id, raised only by the SessionModuleId setter or deserialization.
        /// </summary>
        [XmlIgnore]
        public bool __SessionModuleIdSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_module_id", true, typeof(string), "string")]
        public string SessionModuleId {
            get { return this.__SessionModuleId; }
            set {
                this.__SessionModuleIdSpecified = true;
                this.__SessionModuleId = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_mod_id")]
        public string __SessionModuleId = String.Empty;
        /// <summary>
        /// Flag for ses_kc_use, the session user value held in __SessionKcUser.
        /// </summary>
        [XmlIgnore]
        public bool __SessionKcUserSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_kc_user", true, typeof(string), "string")]
        public string SessionKcUser {
            get { return this.__SessionKcUser; }
            set {
                this.__SessionKcUserSpecified = true;
                this.__SessionKcUser = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_kc_use")]
        public string __SessionKcUser = String.Empty;
        [XmlIgnore]
        public bool __SessionKcUserFullnameSpecified = false;

        /// <summary>
        /// Unlike most columns, this one passes false as its ColumnAttributes flag, as do the batch
        /// name, description, batch id, class, site and action time columns.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("session_kc_user_fullname", false, typeof(string), "string")]
        public string SessionKcUserFullname {
            get { return this.__SessionKcUserFullname; }
            set {
                this.__SessionKcUserFullnameSpecified = true;
                this.__SessionKcUserFullname = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_kc_use_ful")]
        public string __SessionKcUserFullname = String.Empty;
        /// <summary>
        /// Flag for ses_use_typ; the property is an int that defaults to -1.
        /// </summary>
        [XmlIgnore]
        public bool __SessionUserTypeSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_user_type", true, typeof(string), "int")]
        public int SessionUserType {
            get { return this.__SessionUserType; }
            set {
                this.__SessionUserTypeSpecified = true;
                this.__SessionUserType = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_use_typ")]
        public int __SessionUserType = -1;
        /// <summary>
        /// Flag for ses_sta_id; the station id keeps String.Empty until it is set.
        /// </summary>
        [XmlIgnore]
        public bool __SessionStationIdSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_station_id", true, typeof(string), "string")]
        public string SessionStationId {
            get { return this.__SessionStationId; }
            set {
                this.__SessionStationIdSpecified = true;
                this.__SessionStationId = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_sta_id")]
        public string __SessionStationId = String.Empty;
        [XmlIgnore]
        public bool __SessionBatchNameSpecified = false;

        /// <summary>
        /// Setting the batch name to null still raises the flag, and the serializer then leaves out
        /// the null string.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("session_batch_name", false, typeof(string), "string")]
        public string SessionBatchName {
            get { return this.__SessionBatchName; }
            set {
                this.__SessionBatchNameSpecified = true;
                this.__SessionBatchName = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_bat_nam")]
        public string __SessionBatchName = String.Empty;
        [XmlIgnore]
        public bool __SessionBatchDescrSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_batch_descr", false, typeof(string), "string")]
        public string SessionBatchDescr {
            get { return this.__SessionBatchDescr; }
            set {
                this.__SessionBatchDescrSpecified = true;
                this.__SessionBatchDescr = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_bat_des")]
        public string __SessionBatchDescr = String.Empty;
        /// <summary>
        /// Defaults to 0 rather than -1, so priority 0 and no priority differ only by
        /// __SessionBatchPrioritySpecified.
        /// </summary>
        [XmlElement("ses_bat_pri")]
        public int __SessionBatchPriority = 0;
        [XmlIgnore]
        public bool __SessionBatchPrioritySpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_batch_priority", true, typeof(int), "int")]
        public int SessionBatchPriority {
            get { return this.__SessionBatchPriority; }
            set {
                this.__SessionBatchPrioritySpecified = true;
                this.__SessionBatchPriority = value;
            }
        }
        /// <summary>
        /// Flag for ses_kc_bat_id, paired with __SessionKcBatchId.
        /// </summary>
        [XmlIgnore]
        public bool __SessionKcBatchIdSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_kc_batch_id", false, typeof(string), "string")]
        public string SessionKcBatchId {
            get { return this.__SessionKcBatchId; }
            set {
                this.__SessionKcBatchIdSpecified = true;
                this.__SessionKcBatchId = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_kc_bat_id")]
        public string __SessionKcBatchId = String.Empty;
        /// <summary>
        /// Flags for ses_bat_cla and ses_bat_cla_des work independently, so a class name can be
        /// sent without its description.
        /// </summary>
        [XmlIgnore]
        public bool __SessionBatchClassSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_batch_class", false, typeof(string), "string")]
        public string SessionBatchClass {
            get { return this.__SessionBatchClass; }
            set {
                this.__SessionBatchClassSpecified = true;
                this.__SessionBatchClass = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_bat_cla")]
        public string __SessionBatchClass = String.Empty;
        [XmlIgnore]
        public bool __SessionBatchClassDescrSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_batch_class_descr", false, typeof(string), "string")]
        public string SessionBatchClassDescr {
            get { return this.__SessionBatchClassDescr; }
            set {
                this.__SessionBatchClassDescrSpecified = true;
                this.__SessionBatchClassDescr = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_bat_cla_des")]
        public string __SessionBatchClassDescr = String.Empty;
        /// <summary>
        /// Flag for ses_sit_nam; the name and the numeric site id below are written separately.
        /// </summary>
        [XmlIgnore]
        public bool __SessionSiteNameSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_site_name", false, typeof(string), "string")]
        public string SessionSiteName {
            get { return this.__SessionSiteName; }
            set {
                this.__SessionSiteNameSpecified = true;
                this.__SessionSiteName = value;
            }
        }
        // XmlElement used for serialization
        [XmlElement("ses_sit_nam")]
        public string __SessionSiteName = String.Empty;
        /// <summary>
        /// Site id defaults to 0; with the flag false, act on a present ses_sit_id element only,
        /// not on this value.
        /// </summary>
        [XmlElement("ses_sit_id")]
        public int __SessionSiteId = 0;
        [XmlIgnore]
        public bool __SessionSiteIdSpecified = false;

        [XmlIgnore]
        // Property
        [ColumnAttributes("session_site_id", false, typeof(int), "int")]
        public int SessionSiteId {
            get { return this.__SessionSiteId; }
            set {
                this.__SessionSiteIdSpecified = true;
                this.__SessionSiteId = value;
            }
        }
        [XmlIgnore]
        public bool __ActionDatetimeSpecified = false;

        /// <summary>
        /// DateTime.MinValue marks an unset time. While __ActionDatetimeSpecified is false, act_dat
        /// is left out entirely; once it is set, the serializer writes the full date and time.
        /// </summary>
        [XmlIgnore]
        // Property
        [ColumnAttributes("action_datetime", false, typeof(DateTime), "DateTime")]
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
    }
}
