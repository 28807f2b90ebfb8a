/*
 * Holds one batch-action record in two views that share the same storage: public fields that
 * XmlSerializer reads and writes under short element names, and XML-ignored properties tagged with
 * ColumnAttributes that name a column for each value. Most serialized fields have a bool companion
 * whose name adds Specified. XmlSerializer checks that companion before writing the element and
 * sets it when it reads one. An element therefore appears in output only after a property setter,
 * a deserialized input or direct code has raised its flag. Three child collections are stored as
 * concrete-typed XML arrays and offered as interface-typed copies through get/set method pairs,
 * and a nullable message count is folded into a plain int with a sentinel.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System.Collections.Generic;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using System;
using System.Linq;


namespace Galtarix.Reporting.Integration.DTO
{

  /// <summary>
  /// The class carries data only. Its only logic is raising flags in setters, creating the lists
  /// lazily and mapping the message count. The fields are public, so code that assigns a field
  /// directly, rather than through its property, leaves the matching Specified flag false. That
  /// value then stays out of the XML unless the flag is also set by hand.
  /// </summary>
  public class KcBatchActionBase : ColumnInfo, IKcBatchAction
  {


    #region fld
    /// <summary>
    /// Starts at -1 rather than 0, so an unassigned key reads as -1 through KcBatchActionKey. The
    /// element is still written only while __KcBatchActionKeySpecified is true, whatever the value.
    /// </summary>
    [XmlElement("kc_bat_act_key")]
    public int __KcBatchActionKey = -1;
    /// <summary>
    /// XmlSerializer pairs a public bool named after a member plus Specified with that member.
    /// False suppresses the element on write, and reading the element sets the flag to true.
    /// XmlIgnore keeps the flag itself out of the XML, and the same pairing repeats for each field
    /// and flag pair below.
    /// </summary>
    [XmlIgnore]
    public bool __KcBatchActionKeySpecified;
    /// <summary>
    /// Strings default to String.Empty rather than null, so getters return an empty string until a
    /// value is set. Once the flag is true, an empty string is still written as an empty element.
    /// </summary>
    [XmlElement("kc_bat_act_id")]
    public string __KcBatchActionId = System.String.Empty;
    [XmlIgnore]
    public bool __KcBatchActionIdSpecified;
    /// <summary>
    /// Like the batch-action key and the product id below, this starts at the sentinel -1, so a
    /// reader that sees -1 cannot tell an unset value from an explicit -1 without checking the
    /// flag.
    /// </summary>
    [XmlElement("etl_job_key")]
    public int __EtlJobKey = -1;
    [XmlIgnore]
    public bool __EtlJobKeySpecified;
    [XmlElement("ses_pro_id")]
    public int __SessionProductId = -1;
    [XmlIgnore]
    public bool __SessionProductIdSpecified;
    [XmlElement("ses_mac_nam")]
    public string __SessionMachineName = System.String.Empty;
    [XmlIgnore]
    public bool __SessionMachineNameSpecified;
    /// <summary>
    /// This int has no initializer and starts at 0, unlike the -1 ids above. An unset event type
    /// and an explicit 0 look the same through the getter, and only __SessionEventTypeSpecified
    /// tells them apart.
    /// </summary>
    [XmlElement("ses_eve_typ")]
    public int __SessionEventType;
    [XmlIgnore]
    public bool __SessionEventTypeSpecified;
    [XmlElement("ses_mod")]
    public string __SessionModule = System.String.Empty;
    [XmlIgnore]
    public bool __SessionModuleSpecified;
    [XmlElement("ses_mod_id")]
    public string __SessionModuleId = System.String.Empty;
    [XmlIgnore]
    public bool __SessionModuleIdSpecified;
    [XmlElement("ses_kc_use")]
    public string __SessionKcUser = System.String.Empty;
    [XmlIgnore]
    public bool __SessionKcUserSpecified;
    [XmlElement("ses_kc_use_ful")]
    public string __SessionKcUserFullname = System.String.Empty;
    [XmlIgnore]
    public bool __SessionKcUserFullnameSpecified;
    /// <summary>
    /// Another -1 default. The column declared on SessionUserType for this value is
    /// session_user_type, a different spelling from the ses_use_typ element name, so the XML and
    /// column names change independently.
    /// </summary>
    [XmlElement("ses_use_typ")]
    public int __SessionUserType = -1;
    [XmlIgnore]
    public bool __SessionUserTypeSpecified;
    [XmlElement("ses_sta_id")]
    public string __SessionStationId = System.String.Empty;
    [XmlIgnore]
    public bool __SessionStationIdSpecified;
    [XmlElement("ses_bat_nam")]
    public string __SessionBatchName = System.String.Empty;
    [XmlIgnore]
    public bool __SessionBatchNameSpecified;
    [XmlElement("ses_bat_des")]
    public string __SessionBatchDescr = System.String.Empty;
    [XmlIgnore]
    public bool __SessionBatchDescrSpecified;
    /// <summary>
    /// The priority starts at 0 with no sentinel, so 0 is both the default and a valid priority as
    /// far as this class is concerned.
    /// </summary>
    [XmlElement("ses_bat_pri")]
    public int __SessionBatchPriority;
    [XmlIgnore]
    public bool __SessionBatchPrioritySpecified;
    /// <summary>
    /// All three DateTime fields start at a fixed 1753 value, not DateTime.MinValue. Code that
    /// tests whether a time was set must compare against that value or, more reliably, check the
    /// matching Specified flag.
    /// </summary>
    [XmlElement("ses_end_dat")]
    public System.DateTime __SessionEndDatetime = new System.DateTime(1753, 1, 1, 0, 0, 0);
    [XmlIgnore]
    public bool __SessionEndDatetimeSpecified;
    [XmlElement("ses_kc_bat_id")]
    public string __SessionKcBatchId = System.String.Empty;
    [XmlIgnore]
    public bool __SessionKcBatchIdSpecified;
    [XmlElement("ses_bat_cla")]
    public string __SessionBatchClass = System.String.Empty;
    [XmlIgnore]
    public bool __SessionBatchClassSpecified;
    [XmlElement("ses_bat_cla_des")]
    public string __SessionBatchClassDescr = System.String.Empty;
    [XmlIgnore]
    public bool __SessionBatchClassDescrSpecified;
    [XmlElement("ses_sit_nam")]
    public string __SessionSiteName = System.String.Empty;
    [XmlIgnore]
    public bool __SessionSiteNameSpecified;
    /// <summary>
    /// The site id defaults to 0, while the site name beside it defaults to an empty string. An
    /// unset site therefore reads as 0 plus an empty name.
    /// </summary>
    [XmlElement("ses_sit_id")]
    public int __SessionSiteId;
    [XmlIgnore]
    public bool __SessionSiteIdSpecified;
    /// <summary>
    /// The ch_ counters all start at 0 and accept any int through their setters. Nothing here
    /// rejects negatives or checks that related counts, such as created against deleted, add up.
    /// </summary>
    [XmlElement("ch_sum_doc_cre_num")]
    public int __ChSumDocsCreatedNum;
    [XmlIgnore]
    public bool __ChSumDocsCreatedNumSpecified;
    [XmlElement("ch_sum_doc_del_num")]
    public int __ChSumDocsDeletedNum;
    [XmlIgnore]
    public bool __ChSumDocsDeletedNumSpecified;
    [XmlElement("ch_sum_doc_com_num")]
    public int __ChSumDocsCompletedNum;
    [XmlIgnore]
    public bool __ChSumDocsCompletedNumSpecified;
    [XmlElement("ch_sum_pag_del_num")]
    public int __ChSumPagesDeletedNum;
    [XmlIgnore]
    public bool __ChSumPagesDeletedNumSpecified;
    [XmlElement("ch_sum_pag_rep_num")]
    public int __ChSumPagesReplacedNum;
    [XmlIgnore]
    public bool __ChSumPagesReplacedNumSpecified;
    [XmlElement("ch_sum_pag_sca_tot_num")]
    public int __ChSumPagesScannedTotalNum;
    [XmlIgnore]
    public bool __ChSumPagesScannedTotalNumSpecified;
    [XmlElement("ch_tsf_doc_unc_num")]
    public int __ChTsfDocsUnclassfiedNum;
    [XmlIgnore]
    public bool __ChTsfDocsUnclassfiedNumSpecified;
    /// <summary>
    /// These rule-fail and problem counters come in batch, folder and document groups. Each is an
    /// independent int with its own flag, so setting one group marks nothing in the others.
    /// </summary>
    [XmlElement("ch_tsf_bat_rul_fai_num")]
    public int __ChTsfBatchRuleFailNum;
    [XmlIgnore]
    public bool __ChTsfBatchRuleFailNumSpecified;
    [XmlElement("ch_tsf_bat_pro_num")]
    public int __ChTsfBatchProblemsNum;
    [XmlIgnore]
    public bool __ChTsfBatchProblemsNumSpecified;
    [XmlElement("ch_tsf_fol_rul_fai_num")]
    public int __ChTsfFolderRuleFailNum;
    [XmlIgnore]
    public bool __ChTsfFolderRuleFailNumSpecified;
    [XmlElement("ch_tsf_fol_pro_num")]
    public int __ChTsfFolderProblemsNum;
    [XmlIgnore]
    public bool __ChTsfFolderProblemsNumSpecified;
    [XmlElement("ch_tsf_doc_rul_fai_num")]
    public int __ChTsfDocRuleFailNum;
    [XmlIgnore]
    public bool __ChTsfDocRuleFailNumSpecified;
    [XmlElement("ch_tsf_doc_pro_num")]
    public int __ChTsfDocProblemsNum;
    [XmlIgnore]
    public bool __ChTsfDocProblemsNumSpecified;
    [XmlElement("ch_tsf_fol_mer_num")]
    public int __ChTsfFoldersMergedNum;
    [XmlIgnore]
    public bool __ChTsfFoldersMergedNumSpecified;
    [XmlElement("ch_tsf_fol_spl_num")]
    public int __ChTsfFoldersSplitNum;
    [XmlIgnore]
    public bool __ChTsfFoldersSplitNumSpecified;
    [XmlElement("ch_tsf_fol_cre_num")]
    public int __ChTsfFoldersCreatedNum;
    [XmlIgnore]
    public bool __ChTsfFoldersCreatedNumSpecified;
    [XmlElement("ch_tsf_fol_del_num")]
    public int __ChTsfFoldersDeletedNum;
    [XmlIgnore]
    public bool __ChTsfFoldersDeletedNumSpecified;
    [XmlElement("ch_tsf_sep_cor_spl_num")]
    public int __ChTsfSepCorrectSplitNum;
    [XmlIgnore]
    public bool __ChTsfSepCorrectSplitNumSpecified;
    [XmlElement("ch_tsf_sep_wro_spl_num")]
    public int __ChTsfSepWrongSplitNum;
    [XmlIgnore]
    public bool __ChTsfSepWrongSplitNumSpecified;
    [XmlElement("ch_tsf_sep_mis_spl_num")]
    public int __ChTsfSepMissingSplitNum;
    [XmlIgnore]
    public bool __ChTsfSepMissingSplitNumSpecified;
    [XmlElement("ch_tsf_con_cla_ch_num")]
    public int __ChTsfConfClassesChNum;
    [XmlIgnore]
    public bool __ChTsfConfClassesChNumSpecified;
    [XmlElement("ch_tsf_sug_cla_ch_num")]
    public int __ChTsfSuggClassesChNum;
    [XmlIgnore]
    public bool __ChTsfSuggClassesChNumSpecified;
    [XmlElement("ch_tsf_sug_cla_ac_num")]
    public int __ChTsfSuggClassesAcNum;
    [XmlIgnore]
    public bool __ChTsfSuggClassesAcNumSpecified;
    /// <summary>
    /// An int holding milliseconds tops out at 2,147,483,647, which is about 24.8 days. A longer
    /// duration cannot be stored in this field.
    /// </summary>
    [XmlElement("per_tsf_tim_cla_sep_ms")]
    public int __PerfTsfTimeClassSepMs;
    [XmlIgnore]
    public bool __PerfTsfTimeClassSepMsSpecified;
    [XmlElement("ses_sta_tim")]
    public System.DateTime __SessionStartTime = new System.DateTime(1753, 1, 1, 0, 0, 0);
    [XmlIgnore]
    public bool __SessionStartTimeSpecified;
    /// <summary>
    /// Keystroke totals share the ch_ counters' defaults: 0 initial value, any int accepted and no
    /// range check.
    /// </summary>
    [XmlElement("per_sum_key_str_num")]
    public int __PerfSumKeyStrokesNum;
    [XmlIgnore]
    public bool __PerfSumKeyStrokesNumSpecified;
    /// <summary>
    /// Same 1753 default as the other DateTime fields; assigning that same value through
    /// StatusBatchCreationTime still raises the flag and writes it.
    /// </summary>
    [XmlElement("sta_bat_cre_tim")]
    public System.DateTime __StatusBatchCreationTime = new System.DateTime(1753, 1, 1, 0, 0, 0);
    [XmlIgnore]
    public bool __StatusBatchCreationTimeSpecified;
    [XmlElement("sta_bat_cre_use")]
    public string __StatusBatchCreationUser = System.String.Empty;
    [XmlIgnore]
    public bool __StatusBatchCreationUserSpecified;
    [XmlElement("sta_bat_cre_sta")]
    public string __StatusBatchCreationStation = System.String.Empty;
    [XmlIgnore]
    public bool __StatusBatchCreationStationSpecified;
    /// <summary>
    /// The batch state is a plain int starting at 0. No enum or range check is applied here, so any
    /// int the caller passes is stored.
    /// </summary>
    [XmlElement("sta_bat_sta")]
    public int __StatusBatchState;
    [XmlIgnore]
    public bool __StatusBatchStateSpecified;
    [XmlElement("sta_loo_pag_num")]
    public int __StatusLoosePagesNum;
    [XmlIgnore]
    public bool __StatusLoosePagesNumSpecified;
    [XmlElement("sta_doc_num")]
    public int __StatusDocumentsNum;
    [XmlIgnore]
    public bool __StatusDocumentsNumSpecified;
    [XmlElement("sta_pag_num")]
    public int __StatusPagesNum;
    [XmlIgnore]
    public bool __StatusPagesNumSpecified;
    /// <summary>
    /// The s_typ_ flags are bools that start false. An unset flag and an explicit false read the
    /// same, and only the Specified companion shows whether false was actually set.
    /// </summary>
    [XmlElement("s_typ_is_rec")]
    public bool __STypeIsRecognition;
    [XmlIgnore]
    public bool __STypeIsRecognitionSpecified;
    [XmlElement("s_typ_is_val")]
    public bool __STypeIsValidation;
    [XmlIgnore]
    public bool __STypeIsValidationSpecified;
    [XmlElement("s_typ_is_cla")]
    public bool __STypeIsClassification;
    [XmlIgnore]
    public bool __STypeIsClassificationSpecified;
    [XmlElement("s_typ_is_cor")]
    public bool __STypeIsCorrection;
    [XmlIgnore]
    public bool __STypeIsCorrectionSpecified;
    [XmlElement("s_typ_is_doc")]
    public bool __STypeIsDocreview;
    [XmlIgnore]
    public bool __STypeIsDocreviewSpecified;
    [XmlElement("s_typ_is_att")]
    public bool __STypeIsAttended;
    [XmlIgnore]
    public bool __STypeIsAttendedSpecified;
    /// <summary>
    /// The added-document and added-page counts start at 0. Their properties pass true as the
    /// second ColumnAttributes argument, like the session and s_type columns, and unlike the ch_
    /// counters.
    /// </summary>
    [XmlElement("docs_added_num")]
    public int __DocsAddedNum;
    [XmlIgnore]
    public bool __DocsAddedNumSpecified;
    [XmlElement("pages_added_num")]
    public int __PagesAddedNum;
    [XmlIgnore]
    public bool __PagesAddedNumSpecified;
    /// <summary>
    /// Serialized as ceb_job_id, while JobId declares the column ta_job_id. The ceb_ and ta_ names
    /// for this group differ field by field, so renaming one side does not rename the other.
    /// </summary>
    [XmlElement("ceb_job_id")]
    public string __JobId = System.String.Empty;
    [XmlIgnore]
    public bool __JobIdSpecified;
    /// <summary>
    /// This is the one value in the group whose XML element and column share a name,
    /// activity_instance_id.
    /// </summary>
    [XmlElement("activity_instance_id")]
    public string __ActivityInstanceId = System.String.Empty;
    [XmlIgnore]
    public bool __ActivityInstanceIdSpecified;
    /// <summary>
    /// A short holds at most 32767. Because the setter takes a short, callers must convert and
    /// range-check wider values before assigning.
    /// </summary>
    [XmlElement("ceb_nod_id")]
    public short __NodeId;
    [XmlIgnore]
    public bool __NodeIdSpecified;
    /// <summary>
    /// Same short range as the node id; counts above 32767 cannot be represented in this field.
    /// </summary>
    [XmlElement("ceb_emb_pro_cou")]
    public short __EmbeddedProcessCount;
    [XmlIgnore]
    public bool __EmbeddedProcessCountSpecified;
    /// <summary>
    /// The five classification-group fields are strings defaulting to String.Empty, each written
    /// only once its own flag is true.
    /// </summary>
    [XmlElement("ceb_cla_gro_nam")]
    public string __ClassificationGroupName = System.String.Empty;
    [XmlIgnore]
    public bool __ClassificationGroupNameSpecified;
    [XmlElement("ceb_cla_gro_ver")]
    public string __ClassificationGroupVersion = System.String.Empty;
    [XmlIgnore]
    public bool __ClassificationGroupVersionSpecified;
    [XmlElement("ceb_cla_group_id")]
    public string __ClassificationGroupId = System.String.Empty;
    [XmlIgnore]
    public bool __ClassificationGroupIdSpecified;
    [XmlElement("ceb_cla_gro_cat_nam")]
    public string __ClassificationGroupCategoryName = System.String.Empty;
    [XmlIgnore]
    public bool __ClassificationGroupCategoryNameSpecified;
    [XmlElement("ceb_cla_gro_cat_id")]
    public string __ClassificationGroupCategoryId = System.String.Empty;
    [XmlIgnore]
    public bool __ClassificationGroupCategoryIdSpecified;
    /// <summary>
    /// Has no Specified companion and starts as null, not String.Empty. It reaches the XML only
    /// through the public BatchActionId property.
    /// </summary>
    [XmlIgnore]
    private string __BatchActionId;
    /// <summary>
    /// Stores the message count as a plain int in which -1 means no value. Only the MessagesCount
    /// property maps between this int and int?, and the getter treats 0 as absent too.
    /// </summary>
    [XmlElement("message_count")]
    private int __MessagesCount;

    #endregion

    #region deprcd

    /// <summary>
    /// Returns a new list, so adding or removing items on the result leaves the stored list
    /// unchanged, but the items are the same objects. OfType drops null entries, so the result can
    /// be shorter than ____BatchFieldList.
    /// </summary>
    public List<IBatchField> GetBatchFieldList()
    {
      return new List<IBatchField>(____BatchFieldList.OfType<IBatchField>());
    }
    /// <summary>
    /// Keeps only entries whose runtime type is BatchField or derives from it, and silently drops
    /// nulls and other IBatchField implementations. For example, three items where one is null and
    /// one is another IBatchField type leave a stored list of one. A null argument makes OfType
    /// throw ArgumentNullException.
    /// </summary>
    public void SetBatchFieldList(List<IBatchField> list)
    {
      ____BatchFieldList = new List<BatchField>(list.OfType<BatchField>());
    }
    /// <summary>
    /// Stays null until the public list property is first read. The get and set methods reach it
    /// only through that property, never directly.
    /// </summary>
    [XmlIgnore]
    private List<BatchField> __BatchFieldList;
    /// <summary>
    /// Serialized as a bat_fie_list wrapper with one bat_fie element per item. The getter never
    /// returns null, so serialization and the get method always see a list.
    /// </summary>
    [XmlArray("bat_fie_list")]
    [XmlArrayItem("bat_fie")]
    public List<BatchField> ____BatchFieldList
    {
      get
      {
        // Lazy creation means a null stored by the setter is replaced with a fresh empty list on
        // the next read, and earlier references to the old list no longer track this property.
        if (__BatchFieldList == null)
        {
          __BatchFieldList = new List<BatchField>();
        }
        return __BatchFieldList;
      }
      set
      {
        __BatchFieldList = value;
      }
    }
    /// <summary>
    /// Mirrors GetBatchFieldList: a new IFolder list over the stored folders. Nulls are skipped,
    /// and the Folder objects themselves are shared.
    /// </summary>
    public List<IFolder> GetFolderList()
    {
      return new List<IFolder>(____FolderList.OfType<IFolder>());
    }
    /// <summary>
    /// Only Folder instances survive the OfType filter, and others are dropped without error. The
    /// new list replaces the stored one entirely rather than merging with it.
    /// </summary>
    public void SetFolderList(List<IFolder> list)
    {
      ____FolderList = new List<Folder>(list.OfType<Folder>());
    }
    /// <summary>
    /// Null until first read, like the batch-field backing field.
    /// </summary>
    [XmlIgnore]
    private List<Folder> __FolderList;
    /// <summary>
    /// Written as fol_list with fol items. Like the other two list properties, it creates an empty
    /// list on first read.
    /// </summary>
    [XmlArray("fol_list")]
    [XmlArrayItem("fol")]
    public List<Folder> ____FolderList
    {
      get
      {
        if (__FolderList == null)
        {
          __FolderList = new List<Folder>();
        }
        return __FolderList;
      }
      set
      {
        __FolderList = value;
      }
    }
    /// <summary>
    /// Returns an IStatusKcDoc copy of the stored list, with null entries left out by OfType.
    /// </summary>
    public List<IStatusKcDoc> GetStatusKcDocList()
    {
      return new List<IStatusKcDoc>(____StatusKcDocList.OfType<IStatusKcDoc>());
    }
    /// <summary>
    /// Non-StatusKcDoc entries and nulls are discarded. A null list argument throws from OfType
    /// before the stored list is touched.
    /// </summary>
    public void SetStatusKcDocList(List<IStatusKcDoc> list)
    {
      ____StatusKcDocList = new List<StatusKcDoc>(list.OfType<StatusKcDoc>());
    }
    [XmlIgnore]
    private List<StatusKcDoc> __StatusKcDocList;
    /// <summary>
    /// Written as sta_kc_doc_list with sta_kc_doc items, and lazily created so it is never null
    /// when read.
    /// </summary>
    [XmlArray("sta_kc_doc_list")]
    [XmlArrayItem("sta_kc_doc")]
    public List<StatusKcDoc> ____StatusKcDocList
    {
      get
      {
        if (__StatusKcDocList == null)
        {
          __StatusKcDocList = new List<StatusKcDoc>();
        }
        return __StatusKcDocList;
      }
      set
      {
        __StatusKcDocList = value;
      }
    }
    #endregion


    #region prop
    /// <summary>
    /// Every wrapper property below follows this shape: the getter returns the field as is, and the
    /// setter raises the Specified flag and stores the value. Any value set this way, even the -1
    /// default, will be written to XML. The ColumnAttributes arguments are a column name, a bool, a
    /// CLR type and a type-name string.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("kc_batch_action_key", true, typeof(int), "int")]
    public int KcBatchActionKey
    {
      get
      {
        return __KcBatchActionKey;
      }
      set
      {
        // The flag is raised before the store, and nothing reads in between, so the order has no
        // visible effect.
        __KcBatchActionKeySpecified = true;
        __KcBatchActionKey = value;
      }
    }
    /// <summary>
    /// The setter accepts null. Storing null replaces the String.Empty default, and the getter then
    /// returns null even though the flag is true.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("kc_batch_action_id", true, typeof(string), "string")]
    public string KcBatchActionId
    {
      get
      {
        return __KcBatchActionId;
      }
      set
      {
        __KcBatchActionIdSpecified = true;
        __KcBatchActionId = value;
      }
    }
    /// <summary>
    /// The column name etl_job_key matches the XML element name exactly, which is not the case for
    /// most other pairs in this class.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("etl_job_key", true, typeof(int), "int")]
    public int EtlJobKey
    {
      get
      {
        return __EtlJobKey;
      }
      set
      {
        __EtlJobKeySpecified = true;
        __EtlJobKey = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_product_id", true, typeof(int), "int")]
    public int SessionProductId
    {
      get
      {
        return __SessionProductId;
      }
      set
      {
        __SessionProductIdSpecified = true;
        __SessionProductId = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_machine_name", true, typeof(string), "string")]
    public string SessionMachineName
    {
      get
      {
        return __SessionMachineName;
      }
      set
      {
        __SessionMachineNameSpecified = true;
        __SessionMachineName = value;
      }
    }
    /// <summary>
    /// Reading SessionEventType cannot reveal whether it was ever set, because the field starts at
    /// 0. Check __SessionEventTypeSpecified for that.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("session_event_type", true, typeof(int), "int")]
    public int SessionEventType
    {
      get
      {
        return __SessionEventType;
      }
      set
      {
        __SessionEventTypeSpecified = true;
        __SessionEventType = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_module", true, typeof(string), "string")]
    public string SessionModule
    {
      get
      {
        return __SessionModule;
      }
      set
      {
        __SessionModuleSpecified = true;
        __SessionModule = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_module_id", true, typeof(string), "string")]
    public string SessionModuleId
    {
      get
      {
        return __SessionModuleId;
      }
      set
      {
        __SessionModuleIdSpecified = true;
        __SessionModuleId = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_kc_user", true, typeof(string), "string")]
    public string SessionKcUser
    {
      get
      {
        return __SessionKcUser;
      }
      set
      {
        __SessionKcUserSpecified = true;
        __SessionKcUser = value;
      }
    }
    /// <summary>
    /// Unlike most session columns, this one passes false as the second ColumnAttributes argument,
    /// as do the batch and class descriptions and the site id.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("session_kc_user_fullname", false, typeof(string), "string")]
    public string SessionKcUserFullname
    {
      get
      {
        return __SessionKcUserFullname;
      }
      set
      {
        __SessionKcUserFullnameSpecified = true;
        __SessionKcUserFullname = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_user_type", true, typeof(string), "int")]
    public int SessionUserType
    {
      get
      {
        return __SessionUserType;
      }
      set
      {
        __SessionUserTypeSpecified = true;
        __SessionUserType = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_station_id", true, typeof(string), "string")]
    public string SessionStationId
    {
      get
      {
        return __SessionStationId;
      }
      set
      {
        __SessionStationIdSpecified = true;
        __SessionStationId = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_batch_name", true, typeof(string), "string")]
    public string SessionBatchName
    {
      get
      {
        return __SessionBatchName;
      }
      set
      {
        __SessionBatchNameSpecified = true;
        __SessionBatchName = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_batch_descr", false, typeof(string), "string")]
    public string SessionBatchDescr
    {
      get
      {
        return __SessionBatchDescr;
      }
      set
      {
        __SessionBatchDescrSpecified = true;
        __SessionBatchDescr = value;
      }
    }
    /// <summary>
    /// Because the priority has no sentinel default, setting it to 0 here is the only way to get a
    /// 0 priority written, as the setter raises the flag.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("session_batch_priority", true, typeof(int), "int")]
    public int SessionBatchPriority
    {
      get
      {
        return __SessionBatchPriority;
      }
      set
      {
        __SessionBatchPrioritySpecified = true;
        __SessionBatchPriority = value;
      }
    }
    /// <summary>
    /// Setting the 1753 default through this property still raises __SessionEndDatetimeSpecified
    /// and writes that value to XML.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("session_end_datetime", true, typeof(System.DateTime), "DateTime")]
    public System.DateTime SessionEndDatetime
    {
      get
      {
        return __SessionEndDatetime;
      }
      set
      {
        __SessionEndDatetimeSpecified = true;
        __SessionEndDatetime = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_kc_batch_id", true, typeof(string), "string")]
    public string SessionKcBatchId
    {
      get
      {
        return __SessionKcBatchId;
      }
      set
      {
        __SessionKcBatchIdSpecified = true;
        __SessionKcBatchId = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_batch_class", true, typeof(string), "string")]
    public string SessionBatchClass
    {
      get
      {
        return __SessionBatchClass;
      }
      set
      {
        __SessionBatchClassSpecified = true;
        __SessionBatchClass = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_batch_class_descr", false, typeof(string), "string")]
    public string SessionBatchClassDescr
    {
      get
      {
        return __SessionBatchClassDescr;
      }
      set
      {
        __SessionBatchClassDescrSpecified = true;
        __SessionBatchClassDescr = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("session_site_name", true, typeof(string), "string")]
    public string SessionSiteName
    {
      get
      {
        return __SessionSiteName;
      }
      set
      {
        __SessionSiteNameSpecified = true;
        __SessionSiteName = value;
      }
    }
    /// <summary>
    /// The site id column passes false as the second ColumnAttributes argument, though its
    /// neighbour session_site_name passes true.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("session_site_id", false, typeof(int), "int")]
    public int SessionSiteId
    {
      get
      {
        return __SessionSiteId;
      }
      set
      {
        __SessionSiteIdSpecified = true;
        __SessionSiteId = value;
      }
    }
    /// <summary>
    /// Each ch_ property here passes false as the second ColumnAttributes argument and maps to a
    /// name that expands the short XML element, for example ch_sum_doc_cre_num to
    /// ch_sum_docs_created_num.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("ch_sum_docs_created_num", false, typeof(int), "int")]
    public int ChSumDocsCreatedNum
    {
      get
      {
        return __ChSumDocsCreatedNum;
      }
      set
      {
        __ChSumDocsCreatedNumSpecified = true;
        __ChSumDocsCreatedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_sum_docs_deleted_num", false, typeof(int), "int")]
    public int ChSumDocsDeletedNum
    {
      get
      {
        return __ChSumDocsDeletedNum;
      }
      set
      {
        __ChSumDocsDeletedNumSpecified = true;
        __ChSumDocsDeletedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_sum_docs_completed_num", false, typeof(int), "int")]
    public int ChSumDocsCompletedNum
    {
      get
      {
        return __ChSumDocsCompletedNum;
      }
      set
      {
        __ChSumDocsCompletedNumSpecified = true;
        __ChSumDocsCompletedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_sum_pages_deleted_num", false, typeof(int), "int")]
    public int ChSumPagesDeletedNum
    {
      get
      {
        return __ChSumPagesDeletedNum;
      }
      set
      {
        __ChSumPagesDeletedNumSpecified = true;
        __ChSumPagesDeletedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_sum_pages_replaced_num", false, typeof(int), "int")]
    public int ChSumPagesReplacedNum
    {
      get
      {
        return __ChSumPagesReplacedNum;
      }
      set
      {
        __ChSumPagesReplacedNumSpecified = true;
        __ChSumPagesReplacedNum = value;
      }
    }
    /// <summary>
    /// This total is stored independently of the created, deleted and replaced counts, and no
    /// setter recomputes or checks it against them.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("ch_sum_pages_scanned_total_num", false, typeof(int), "int")]
    public int ChSumPagesScannedTotalNum
    {
      get
      {
        return __ChSumPagesScannedTotalNum;
      }
      set
      {
        __ChSumPagesScannedTotalNumSpecified = true;
        __ChSumPagesScannedTotalNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_docs_unclassfied_num", false, typeof(int), "int")]
    public int ChTsfDocsUnclassfiedNum
    {
      get
      {
        return __ChTsfDocsUnclassfiedNum;
      }
      set
      {
        __ChTsfDocsUnclassfiedNumSpecified = true;
        __ChTsfDocsUnclassfiedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_batch_rule_fail_num", false, typeof(int), "int")]
    public int ChTsfBatchRuleFailNum
    {
      get
      {
        return __ChTsfBatchRuleFailNum;
      }
      set
      {
        __ChTsfBatchRuleFailNumSpecified = true;
        __ChTsfBatchRuleFailNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_batch_problems_num", false, typeof(int), "int")]
    public int ChTsfBatchProblemsNum
    {
      get
      {
        return __ChTsfBatchProblemsNum;
      }
      set
      {
        __ChTsfBatchProblemsNumSpecified = true;
        __ChTsfBatchProblemsNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_folder_rule_fail_num", false, typeof(int), "int")]
    public int ChTsfFolderRuleFailNum
    {
      get
      {
        return __ChTsfFolderRuleFailNum;
      }
      set
      {
        __ChTsfFolderRuleFailNumSpecified = true;
        __ChTsfFolderRuleFailNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_folder_problems_num", false, typeof(int), "int")]
    public int ChTsfFolderProblemsNum
    {
      get
      {
        return __ChTsfFolderProblemsNum;
      }
      set
      {
        __ChTsfFolderProblemsNumSpecified = true;
        __ChTsfFolderProblemsNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_doc_rule_fail_num", false, typeof(int), "int")]
    public int ChTsfDocRuleFailNum
    {
      get
      {
        return __ChTsfDocRuleFailNum;
      }
      set
      {
        __ChTsfDocRuleFailNumSpecified = true;
        __ChTsfDocRuleFailNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_doc_problems_num", false, typeof(int), "int")]
    public int ChTsfDocProblemsNum
    {
      get
      {
        return __ChTsfDocProblemsNum;
      }
      set
      {
        __ChTsfDocProblemsNumSpecified = true;
        __ChTsfDocProblemsNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_folders_merged_num", false, typeof(int), "int")]
    public int ChTsfFoldersMergedNum
    {
      get
      {
        return __ChTsfFoldersMergedNum;
      }
      set
      {
        __ChTsfFoldersMergedNumSpecified = true;
        __ChTsfFoldersMergedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_folders_split_num", false, typeof(int), "int")]
    public int ChTsfFoldersSplitNum
    {
      get
      {
        return __ChTsfFoldersSplitNum;
      }
      set
      {
        __ChTsfFoldersSplitNumSpecified = true;
        __ChTsfFoldersSplitNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_folders_created_num", false, typeof(int), "int")]
    public int ChTsfFoldersCreatedNum
    {
      get
      {
        return __ChTsfFoldersCreatedNum;
      }
      set
      {
        __ChTsfFoldersCreatedNumSpecified = true;
        __ChTsfFoldersCreatedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_folders_deleted_num", false, typeof(int), "int")]
    public int ChTsfFoldersDeletedNum
    {
      get
      {
        return __ChTsfFoldersDeletedNum;
      }
      set
      {
        __ChTsfFoldersDeletedNumSpecified = true;
        __ChTsfFoldersDeletedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_sep_correct_split_num", false, typeof(int), "int")]
    public int ChTsfSepCorrectSplitNum
    {
      get
      {
        return __ChTsfSepCorrectSplitNum;
      }
      set
      {
        __ChTsfSepCorrectSplitNumSpecified = true;
        __ChTsfSepCorrectSplitNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_sep_wrong_split_num", false, typeof(int), "int")]
    public int ChTsfSepWrongSplitNum
    {
      get
      {
        return __ChTsfSepWrongSplitNum;
      }
      set
      {
        __ChTsfSepWrongSplitNumSpecified = true;
        __ChTsfSepWrongSplitNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_sep_missing_split_num", false, typeof(int), "int")]
    public int ChTsfSepMissingSplitNum
    {
      get
      {
        return __ChTsfSepMissingSplitNum;
      }
      set
      {
        __ChTsfSepMissingSplitNumSpecified = true;
        __ChTsfSepMissingSplitNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_conf_classes_ch_num", false, typeof(int), "int")]
    public int ChTsfConfClassesChNum
    {
      get
      {
        return __ChTsfConfClassesChNum;
      }
      set
      {
        __ChTsfConfClassesChNumSpecified = true;
        __ChTsfConfClassesChNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_sugg_classes_ch_num", false, typeof(int), "int")]
    public int ChTsfSuggClassesChNum
    {
      get
      {
        return __ChTsfSuggClassesChNum;
      }
      set
      {
        __ChTsfSuggClassesChNumSpecified = true;
        __ChTsfSuggClassesChNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ch_tsf_sugg_classes_ac_num", false, typeof(int), "int")]
    public int ChTsfSuggClassesAcNum
    {
      get
      {
        return __ChTsfSuggClassesAcNum;
      }
      set
      {
        __ChTsfSuggClassesAcNumSpecified = true;
        __ChTsfSuggClassesAcNum = value;
      }
    }
    /// <summary>
    /// The property takes milliseconds as an int, so the 24.8-day ceiling of the backing field
    /// applies here too.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("perf_tsf_time_class_sep_ms", false, typeof(int), "int")]
    public int PerfTsfTimeClassSepMs
    {
      get
      {
        return __PerfTsfTimeClassSepMs;
      }
      set
      {
        __PerfTsfTimeClassSepMsSpecified = true;
        __PerfTsfTimeClassSepMs = value;
      }
    }
    /// <summary>
    /// The column is session_start_time, while the XML element is ses_sta_tim. It is declared after
    /// the ch_ and perf_ fields, away from the other session fields.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("session_start_time", false, typeof(System.DateTime), "DateTime")]
    public System.DateTime SessionStartTime
    {
      get
      {
        return __SessionStartTime;
      }
      set
      {
        __SessionStartTimeSpecified = true;
        __SessionStartTime = value;
      }
    }
    /// <summary>
    /// Same pattern as the ch_ counters: any int is accepted, and setting it marks it for the XML.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("perf_sum_key_strokes_num", false, typeof(int), "int")]
    public int PerfSumKeyStrokesNum
    {
      get
      {
        return __PerfSumKeyStrokesNum;
      }
      set
      {
        __PerfSumKeyStrokesNumSpecified = true;
        __PerfSumKeyStrokesNum = value;
      }
    }
    // Staging columns that the ETL agent maps; messages no longer carry them.
    [XmlIgnore]
    [ColumnAttributes("status_next_module", false, typeof(string), "string")]
    public string StatusNextModule { get; set; }
    /// <summary>
    /// An auto-property with no backing field or Specified flag. It starts null and, being
    /// XML-ignored, is never read from or written to XML.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("status_next_module_id", false, typeof(string), "string")]
    public string StatusNextModuleId { get; set; }
    /// <summary>
    /// An auto-property starting at 0, with no flag, so nothing records whether it was ever set.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("ch_sum_ch_form_types_num", false, typeof(int), "int")]
    public int ChSumChFormTypesNum { get; set; }
    /// <summary>
    /// Holds whole seconds in an int and starts at 0. It is never serialized.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("perf_sum_session_dur_sec", false, typeof(int), "int")]
    public int PerfSumSessionDurSec { get; set; }
    /// <summary>
    /// The getter returns the 1753 default until a value is assigned, and assigning one raises the
    /// flag for XML output.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("status_batch_creation_time", false, typeof(System.DateTime), "DateTime")]
    public System.DateTime StatusBatchCreationTime
    {
      get
      {
        return __StatusBatchCreationTime;
      }
      set
      {
        __StatusBatchCreationTimeSpecified = true;
        __StatusBatchCreationTime = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("status_batch_creation_user", false, typeof(string), "string")]
    public string StatusBatchCreationUser
    {
      get
      {
        return __StatusBatchCreationUser;
      }
      set
      {
        __StatusBatchCreationUserSpecified = true;
        __StatusBatchCreationUser = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("status_batch_creation_station", false, typeof(string), "string")]
    public string StatusBatchCreationStation
    {
      get
      {
        return __StatusBatchCreationStation;
      }
      set
      {
        __StatusBatchCreationStationSpecified = true;
        __StatusBatchCreationStation = value;
      }
    }
    /// <summary>
    /// Any int is accepted as the batch state, and no validation happens in the setter.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("status_batch_state", false, typeof(int), "int")]
    public int StatusBatchState
    {
      get
      {
        return __StatusBatchState;
      }
      set
      {
        __StatusBatchStateSpecified = true;
        __StatusBatchState = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("status_loose_pages_num", false, typeof(int), "int")]
    public int StatusLoosePagesNum
    {
      get
      {
        return __StatusLoosePagesNum;
      }
      set
      {
        __StatusLoosePagesNumSpecified = true;
        __StatusLoosePagesNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("status_documents_num", false, typeof(int), "int")]
    public int StatusDocumentsNum
    {
      get
      {
        return __StatusDocumentsNum;
      }
      set
      {
        __StatusDocumentsNumSpecified = true;
        __StatusDocumentsNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("status_pages_num", false, typeof(int), "int")]
    public int StatusPagesNum
    {
      get
      {
        return __StatusPagesNum;
      }
      set
      {
        __StatusPagesNumSpecified = true;
        __StatusPagesNum = value;
      }
    }
    /// <summary>
    /// For the s_type properties, setting false still raises the flag, so an explicit false is
    /// written while an unset false is not.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("s_type_is_recognition", true, typeof(bool), "bool")]
    public bool STypeIsRecognition
    {
      get
      {
        return __STypeIsRecognition;
      }
      set
      {
        __STypeIsRecognitionSpecified = true;
        __STypeIsRecognition = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("s_type_is_validation", true, typeof(bool), "bool")]
    public bool STypeIsValidation
    {
      get
      {
        return __STypeIsValidation;
      }
      set
      {
        __STypeIsValidationSpecified = true;
        __STypeIsValidation = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("s_type_is_classification", true, typeof(bool), "bool")]
    public bool STypeIsClassification
    {
      get
      {
        return __STypeIsClassification;
      }
      set
      {
        __STypeIsClassificationSpecified = true;
        __STypeIsClassification = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("s_type_is_correction", true, typeof(bool), "bool")]
    public bool STypeIsCorrection
    {
      get
      {
        return __STypeIsCorrection;
      }
      set
      {
        __STypeIsCorrectionSpecified = true;
        __STypeIsCorrection = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("s_type_is_docreview", true, typeof(bool), "bool")]
    public bool STypeIsDocreview
    {
      get
      {
        return __STypeIsDocreview;
      }
      set
      {
        __STypeIsDocreviewSpecified = true;
        __STypeIsDocreview = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("s_type_is_attended", true, typeof(bool), "bool")]
    public bool STypeIsAttended
    {
      get
      {
        return __STypeIsAttended;
      }
      set
      {
        __STypeIsAttendedSpecified = true;
        __STypeIsAttended = value;
      }
    }
    /// <summary>
    /// Like the s_type columns, this passes true as the second ColumnAttributes argument.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("docs_added_num", true, typeof(int), "int")]
    public int DocsAddedNum
    {
      get
      {
        return __DocsAddedNum;
      }
      set
      {
        __DocsAddedNumSpecified = true;
        __DocsAddedNum = value;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("pages_added_num", true, typeof(int), "int")]
    public int PagesAddedNum
    {
      get
      {
        return __PagesAddedNum;
      }
      set
      {
        __PagesAddedNumSpecified = true;
        __PagesAddedNum = value;
      }
    }
    /// <summary>
    /// Stores the value before raising the flag, the reverse of the properties above. Nothing reads
    /// between the two statements, so the outcome is the same.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("ta_job_id", false, typeof(string), "string")]
    public string JobId
    {
      get
      {
        return __JobId;
      }
      set
      {
        // The setter accepts null here as well, and the flag is raised regardless of the value.
        __JobId = value;
        __JobIdSpecified = true;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("activity_instance_id", false, typeof(string), "string")]
    public string ActivityInstanceId
    {
      get
      {
        return __ActivityInstanceId;
      }
      set
      {
        __ActivityInstanceId = value;
        __ActivityInstanceIdSpecified = true;
      }
    }
    /// <summary>
    /// The setter takes a short, so values above 32767 cannot reach the field. Callers holding an
    /// int must convert first.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("ta_node_id", false, typeof(short), "short")]
    public short NodeId
    {
      get
      {
        return __NodeId;
      }
      set
      {
        __NodeId = value;
        __NodeIdSpecified = true;
      }
    }
    /// <summary>
    /// Same short range and value-then-flag order as NodeId.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("ta_embedded_process_count", false, typeof(short), "short")]
    public short EmbeddedProcessCount
    {
      get
      {
        return __EmbeddedProcessCount;
      }
      set
      {
        __EmbeddedProcessCount = value;
        __EmbeddedProcessCountSpecified = true;
      }
    }
    /// <summary>
    /// The five classification-group properties use ta_classif_ column names, while their XML
    /// elements use ceb_cla_ names.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("ta_classif_group_name", false, typeof(string), "string")]
    public string ClassificationGroupName
    {
      get
      {
        return __ClassificationGroupName;
      }
      set
      {
        __ClassificationGroupName = value;
        __ClassificationGroupNameSpecified = true;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ta_classif_group_version", false, typeof(string), "string")]
    public string ClassificationGroupVersion
    {
      get
      {
        return __ClassificationGroupVersion;
      }
      set
      {
        __ClassificationGroupVersion = value;
        __ClassificationGroupVersionSpecified = true;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ta_classif_group_id", false, typeof(string), "string")]
    public string ClassificationGroupId
    {
      get
      {
        return __ClassificationGroupId;
      }
      set
      {
        __ClassificationGroupId = value;
        __ClassificationGroupIdSpecified = true;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ta_classif_group_cat_name", false, typeof(string), "string")]
    public string ClassificationGroupCategoryName
    {
      get
      {
        return __ClassificationGroupCategoryName;
      }
      set
      {
        __ClassificationGroupCategoryName = value;
        __ClassificationGroupCategoryNameSpecified = true;
      }
    }
    [XmlIgnore]
    [ColumnAttributes("ta_classif_group_cat_id", false, typeof(string), "string")]
    public string ClassificationGroupCategoryId
    {
      get
      {
        return __ClassificationGroupCategoryId;
      }
      set
      {
        __ClassificationGroupCategoryId = value;
        __ClassificationGroupCategoryIdSpecified = true;
      }
    }
    /// <summary>
    /// The only property that the serializer reads and writes, as batch_action_id. It has no flag,
    /// and a null value, the default, produces no element because XmlSerializer skips null strings
    /// unless nullable output is requested.
    /// </summary>
    [XmlElement("batch_action_id")]
    public string BatchActionId
    {
      get
      {
        return __BatchActionId;
      }
      set
      {
        __BatchActionId = value;
      }
    }
    /// <summary>
    /// Treats any stored value of 0 or below as absent. Setting 5 stores 5 and reads back 5.
    /// Setting 0 stores 0 but reads back null. Setting null stores -1 and reads back null, and a
    /// fresh instance holds 0 and so reads null. A negative input such as -3 is stored unchanged
    /// and also reads back null.
    /// </summary>
    [XmlIgnore]
    public int? MessagesCount
    {
      get
      {
        // The test is greater than zero, not greater than or equal, which is why an explicit 0
        // comes back as null.
        if (__MessagesCount > 0)
          return (int?)__MessagesCount;
        else
          return (int?)null;
      }
      set
      {
        // The HasValue check keeps the int cast from throwing InvalidOperationException on null.
        // The sentinel -1 stands in when there is no value.
        if (value.HasValue)
          __MessagesCount = (int)value;
        else
          __MessagesCount = -1;
      }
    }
    #endregion
  }

}
