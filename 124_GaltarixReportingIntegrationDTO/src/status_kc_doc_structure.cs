/*
 * Defines the data-transfer record for a status document, which XmlSerializer writes under the
 * sta_kc_doc root and DataContractSerializer writes from its DataMember fields, along with the
 * field-record subclass used for its child list items. StatusKcDocBase keeps most values in a
 * public field paired with a bool flag. Each of those properties carries ColumnAttributes column
 * metadata, and its setter stores the value and raises the flag, so only writes through the
 * properties mark a value as given. Child field and page records sit in lazily created lists,
 * which interface users reach through copying getter methods and filtering setter methods. The
 * system-classified value is stored as a byte but crosses XML as a string that also accepts
 * boolean text.
 */
using Galtarix.Reporting.Integration.DataLayer;
namespace Galtarix.Reporting.Integration.DTO
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using System.Xml;
  using System.Xml.Serialization;
  using Galtarix.Reporting.Integration.DTO.Interfaces;
  using System.Runtime.Serialization;

  /// <summary>
  ///Generated class for <publicName/>.
  ///</summary>
  [Serializable()]
  [XmlTypeAttribute(Namespace="urn:www.galtarix.com/reporting/integration")]
  [XmlRootAttribute(Namespace="urn:www.galtarix.com/reporting/integration",ElementName = "sta_kc_doc")]
  public  class StatusKcDoc : StatusKcDocBase
  {

  }

  /// <summary>
  /// The data contract covers the private list fields and the public value fields marked
  /// DataMember. The XML-facing list properties and the string surrogate for the system-classified
  /// value carry no DataMember, so the data contract sees only the raw fields.
  /// </summary>
  [DataContract]
  public class StatusKcDocBase:ColumnInfo,IStatusKcDoc
  {
    /// <summary>
    /// Backing store for the field children. XmlIgnore means XmlSerializer reaches it only through
    /// the ____StatusKcDocFieldList property, while the data contract serializes it directly. It
    /// stays null until first read through that property.
    /// </summary>
    [XmlIgnore]
    [DataMember]
    private List<StatusKcDocField> __StatusKcDocFieldList;

    /// <summary>
    /// Returns a new list built from the current children, so adding to or removing from the result
    /// does not change this record. Reading through the property first replaces a null backing list
    /// with an empty one, so the result is an empty list rather than null.
    /// </summary>
    public List<IStatusKcDocField> GetStatusKcDocFieldList()
    {
      return this.____StatusKcDocFieldList.OfType<IStatusKcDocField>().ToList();
    }

    /// <summary>
    /// Stores a new list holding only entries whose runtime type is StatusKcDocField; other
    /// IStatusKcDocField implementations and null entries are dropped. For example, three entries
    /// of which one is another implementation leave two. A null argument makes OfType throw
    /// ArgumentNullException.
    /// </summary>
    public void SetStatusKcDocFieldList(List<IStatusKcDocField> list)
    {
      this.____StatusKcDocFieldList = list.OfType<StatusKcDocField>().ToList();
    }

    /// <summary>
    /// XmlSerializer writes the children as sta_kc_doc_fie elements inside a sta_kc_doc_fie_list
    /// wrapper. The getter creates and keeps an empty list when the backing field is null, so
    /// callers never get null from it. Assigning null is allowed; the next read replaces it with a
    /// new empty list.
    /// </summary>
    [XmlArray("sta_kc_doc_fie_list")]
    [XmlArrayItem("sta_kc_doc_fie")]
    public List<StatusKcDocField> ____StatusKcDocFieldList { get { return this.__StatusKcDocFieldList ?? (this.__StatusKcDocFieldList = new List<StatusKcDocField>()); } set { this.__StatusKcDocFieldList = value; } }
    /// <summary>
    /// Backing store for the page children, handled like the field list: XmlIgnore here, serialized
    /// through ____StatusKcDocPageList for XML and directly for the data contract.
    /// </summary>
    [XmlIgnore]
    [DataMember]
    private List<StatusKcDocPage> __StatusKcDocPageList;

    /// <summary>
    /// Copies the page children into a new interface-typed list; like the field getter, it returns
    /// an empty list rather than null when there are no pages.
    /// </summary>
    public List<IStatusKcDocPage> GetStatusKcDocPageList()
    {
      return this.____StatusKcDocPageList.OfType<IStatusKcDocPage>().ToList();
    }

    /// <summary>
    /// Keeps only StatusKcDocPage instances from the given list; any other IStatusKcDocPage
    /// implementation or null entry is left out, and a null list throws ArgumentNullException.
    /// </summary>
    public void SetStatusKcDocPageList(List<IStatusKcDocPage> list)
    {
      this.____StatusKcDocPageList = list.OfType<StatusKcDocPage>().ToList();
    }

    /// <summary>
    /// Written as sta_kc_doc_pag items inside sta_kc_doc_pag_list, and lazily creates an empty list
    /// on read, like the field list property.
    /// </summary>
    [XmlArray("sta_kc_doc_pag_list")]
    [XmlArrayItem("sta_kc_doc_pag")]
    public List<StatusKcDocPage> ____StatusKcDocPageList { get { return this.__StatusKcDocPageList ?? (this.__StatusKcDocPageList = new List<StatusKcDocPage>()); } set { this.__StatusKcDocPageList = value; } }
    /// <summary>
    /// This flag's name is the XML field's name plus Specified, so XmlSerializer writes
    /// sta_kc_doc_key only while the flag is true and sets it to true when it reads that element.
    /// XmlIgnore keeps the flag itself out of the XML. The same pairing holds for every other flag
    /// whose name matches its value field's name plus Specified.
    /// </summary>
    [XmlIgnore]
    [DataMember]
    public bool __StatusKcDocKeySpecified;
    /// <summary>
    /// Starts at -1 with the flag false, so a new record emits no key element until StatusKcDocKey
    /// is assigned, even if the value assigned is -1.
    /// </summary>
    [XmlElement(ElementName = "sta_kc_doc_key")]
    [DataMember]
    public  int __StatusKcDocKey = -1;
    /// <summary>
    /// Both accessors go through the raw field. The setter raises the flag on every assignment,
    /// including one that stores the current value, and only a direct write to the public flag
    /// field clears it again.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("status_kc_doc_key", true, typeof(int), "int")]
    public int StatusKcDocKey
    {
      get
      {
        return __StatusKcDocKey;
      }
      set
      {
        __StatusKcDocKeySpecified = true;
        __StatusKcDocKey = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __StatusKcDocIdSpecified;
    /// <summary>
    /// Strings start empty rather than null, so the getter returns an empty string for an id that
    /// was never set. Assigning null through the property stores null and still raises the flag.
    /// </summary>
    [XmlElement(ElementName = "sta_kc_doc_id")]
    [DataMember]
    public  string __StatusKcDocId = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("status_kc_doc_id", true, typeof(string), "string")]
    public string StatusKcDocId
    {
      get
      {
        return __StatusKcDocId;
      }
      set
      {
        __StatusKcDocIdSpecified = true;
        __StatusKcDocId = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __ParentAltKeySpecified;
    [XmlElement(ElementName = "par_alt_key")]
    [DataMember]
    public  string __ParentAltKey = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("parent_alt_key", true, typeof(string), "string")]
    public string ParentAltKey
    {
      get
      {
        return __ParentAltKey;
      }
      set
      {
        __ParentAltKeySpecified = true;
        __ParentAltKey = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __KcBatchActionKeySpecified;
    [XmlElement(ElementName = "kc_bat_act_key")]
    [DataMember]
    public  int __KcBatchActionKey = -1;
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
        __KcBatchActionKeySpecified = true;
        __KcBatchActionKey = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __KcDocIdSpecified;
    [XmlElement(ElementName = "kc_doc_id")]
    [DataMember]
    public  string __KcDocId = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("kc_doc_id", true, typeof(string), "string")]
    public string KcDocId
    {
      get
      {
        return __KcDocId;
      }
      set
      {
        __KcDocIdSpecified = true;
        __KcDocId = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __ClassTsfGroupValueSpecified;
    [XmlElement(ElementName = "cla_tsf_gro_val")]
    [DataMember]
    public  string __ClassTsfGroupValue = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("class_tsf_group_value", false, typeof(string), "string")]
    public string ClassTsfGroupValue
    {
      get
      {
        return __ClassTsfGroupValue;
      }
      set
      {
        __ClassTsfGroupValueSpecified = true;
        __ClassTsfGroupValue = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __ClassTsfClassSpecified;
    [XmlElement(ElementName = "cla_tsf_cla")]
    [DataMember]
    public  string __ClassTsfClass = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("class_tsf_class", false, typeof(string), "string")]
    public string ClassTsfClass
    {
      get
      {
        return __ClassTsfClass;
      }
      set
      {
        __ClassTsfClassSpecified = true;
        __ClassTsfClass = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __ClassDocClassSpecified;
    [XmlElement(ElementName = "cla_doc_cla")]
    [DataMember]
    public  string __ClassDocClass = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("class_doc_class", true, typeof(string), "string")]
    public string ClassDocClass
    {
      get
      {
        return __ClassDocClass;
      }
      set
      {
        __ClassDocClassSpecified = true;
        __ClassDocClass = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __ClassTsfIsConfClassSpecified;
     /// <summary>
     /// Value-type fields without an initializer start at false or zero. Since their flags also
     /// start false, XmlSerializer omits them until a property setter runs, so a default false is
     /// written only after an explicit assignment.
     /// </summary>
     [XmlElement("cla_tsf_is_con_cla")]
     [DataMember]
     public bool __ClassTsfIsConfClass;
    /// <summary>
    /// A bool value has no absent state of its own. After reading XML that lacks
    /// cla_tsf_is_con_cla, this property still returns false, and only the false flag tells that
    /// case apart from an explicit false.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("class_tsf_is_conf_class", false, typeof(bool), "bool")]
    public bool ClassTsfIsConfClass
    {
      get
      {
        return __ClassTsfIsConfClass;
      }
      set
      {
        __ClassTsfIsConfClassSpecified = true;
        __ClassTsfIsConfClass = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __ClassTsfConfPercSpecified;
     [XmlElement("cla_tsf_con_per")]
     [DataMember]
     public int __ClassTsfConfPerc;
    [XmlIgnore]
    [ColumnAttributes("class_tsf_conf_perc", false, typeof(int), "int")]
    public int ClassTsfConfPerc
    {
      get
      {
        return __ClassTsfConfPerc;
      }
      set
      {
        __ClassTsfConfPercSpecified = true;
        __ClassTsfConfPerc = value;
      }
     }
    // Staging column that the ETL agent maps; messages no longer carry it.
    [XmlIgnore]
    [ColumnAttributes("class_form_type", false, typeof(string), "string")]
    public string ClassFormType { get; set; }
     [XmlIgnore]
     [DataMember]
     public bool __IsExportedCompletelySpecified;
     [XmlElement("is_exp_com")]
     [DataMember]
     public bool __IsExportedCompletely;
    [XmlIgnore]
    [ColumnAttributes("is_exported_completely", true, typeof(bool), "bool")]
    public bool IsExportedCompletely
    {
      get
      {
        return __IsExportedCompletely;
      }
      set
      {
        __IsExportedCompletelySpecified = true;
        __IsExportedCompletely = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __IsCompletedSpecified;
     [XmlElement("is_com")]
     [DataMember]
     public bool __IsCompleted;
    [XmlIgnore]
    [ColumnAttributes("is_completed", true, typeof(bool), "bool")]
    public bool IsCompleted
    {
      get
      {
        return __IsCompleted;
      }
      set
      {
        __IsCompletedSpecified = true;
        __IsCompleted = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __FieldsNumSpecified;
     [XmlElement("fie_num")]
     [DataMember]
     public int __FieldsNum;
    /// <summary>
    /// The count is stored as given and is never compared with the size of
    /// ____StatusKcDocFieldList; this class sets the two independently.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("fields_num", true, typeof(int), "int")]
    public int FieldsNum
    {
      get
      {
        return __FieldsNum;
      }
      set
      {
        __FieldsNumSpecified = true;
        __FieldsNum = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __PagesNumSpecified;
     [XmlElement("pag_num")]
     [DataMember]
     public int __PagesNum;
    /// <summary>
    /// Like FieldsNum, this count is independent of ____StatusKcDocPageList and is not checked
    /// against it.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("pages_num", true, typeof(int), "int")]
    public int PagesNum
    {
      get
      {
        return __PagesNum;
      }
      set
      {
        __PagesNumSpecified = true;
        __PagesNum = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __TsfKeyStrokesNumSpecified;
     [XmlElement("tsf_key_str_num")]
     [DataMember]
     public int __TsfKeyStrokesNum;
    [XmlIgnore]
    [ColumnAttributes("tsf_key_strokes_num", true, typeof(int), "int")]
    public int TsfKeyStrokesNum
    {
      get
      {
        return __TsfKeyStrokesNum;
      }
      set
      {
        __TsfKeyStrokesNumSpecified = true;
        __TsfKeyStrokesNum = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __TsfTimeOcrMsSpecified;
     [XmlElement("tsf_tim_ocr_ms")]
     [DataMember]
     public int __TsfTimeOcrMs;
    [XmlIgnore]
    [ColumnAttributes("tsf_time_ocr_ms", true, typeof(int), "int")]
    public int TsfTimeOcrMs
    {
      get
      {
        return __TsfTimeOcrMs;
      }
      set
      {
        __TsfTimeOcrMsSpecified = true;
        __TsfTimeOcrMs = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __TsfTimeExtrMsSpecified;
     [XmlElement("tsf_tim_ext_ms")]
     [DataMember]
     public int __TsfTimeExtrMs;
    [XmlIgnore]
    [ColumnAttributes("tsf_time_extr_ms", true, typeof(int), "int")]
    public int TsfTimeExtrMs
    {
      get
      {
        return __TsfTimeExtrMs;
      }
      set
      {
        __TsfTimeExtrMsSpecified = true;
        __TsfTimeExtrMs = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __TsfTimeSpentMsSpecified;
     [XmlElement("tsf_tim_spe_ms")]
     [DataMember]
     public int __TsfTimeSpentMs;
    [XmlIgnore]
    [ColumnAttributes("tsf_time_spent_ms", true, typeof(int), "int")]
    public int TsfTimeSpentMs
    {
      get
      {
        return __TsfTimeSpentMs;
      }
      set
      {
        __TsfTimeSpentMsSpecified = true;
        __TsfTimeSpentMs = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __TsfTimeClassMsSpecified;
     [XmlElement("tsf_tim_cla_ms")]
     [DataMember]
     public int __TsfTimeClassMs;
    [XmlIgnore]
    [ColumnAttributes("tsf_time_class_ms", true, typeof(int), "int")]
    public int TsfTimeClassMs
    {
      get
      {
        return __TsfTimeClassMs;
      }
      set
      {
        __TsfTimeClassMsSpecified = true;
        __TsfTimeClassMs = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __OriginalDocIdSpecified;
    [XmlElement(ElementName = "ori_doc_id")]
    [DataMember]
    public  string __OriginalDocId = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("original_doc_id", false, typeof(string), "string")]
    public string OriginalDocId
    {
      get
      {
        return __OriginalDocId;
      }
      set
      {
        __OriginalDocIdSpecified = true;
        __OriginalDocId = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __DocumentGroupNameSpecified;
    [XmlElement(ElementName = "ceb_doc_gro_nam")]
    [DataMember]
    public  string __DocumentGroupName = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("ta_document_group_name", false, typeof(string), "string")]
    public string DocumentGroupName
    {
      get
      {
        return __DocumentGroupName;
      }
      set
      {
        __DocumentGroupNameSpecified = true;
        __DocumentGroupName = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __DocumentGroupVersionSpecified;
    [XmlElement(ElementName = "ceb_doc_gro_ver")]
    [DataMember]
    public  string __DocumentGroupVersion = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("ta_document_group_version", false, typeof(string), "string")]
    public string DocumentGroupVersion
    {
      get
      {
        return __DocumentGroupVersion;
      }
      set
      {
        __DocumentGroupVersionSpecified = true;
        __DocumentGroupVersion = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __DocumentGroupCategoryNameSpecified;
    [XmlElement(ElementName = "ceb_doc_gro_cat_name")]
    [DataMember]
    public  string __DocumentGroupCategoryName = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("ta_document_group_cat_name", false, typeof(string), "string")]
    public string DocumentGroupCategoryName
    {
      get
      {
        return __DocumentGroupCategoryName;
      }
      set
      {
        __DocumentGroupCategoryNameSpecified = true;
        __DocumentGroupCategoryName = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __DocumentGroupCategoryIdSpecified;
    [XmlElement(ElementName = "ceb_doc_gro_cat_id")]
    [DataMember]
    public  string __DocumentGroupCategoryId = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("ta_document_group_cat_id", false, typeof(string), "string")]
    public string DocumentGroupCategoryId
    {
      get
      {
        return __DocumentGroupCategoryId;
      }
      set
      {
        __DocumentGroupCategoryIdSpecified = true;
        __DocumentGroupCategoryId = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __DocumentGroupIdSpecified;
    [XmlElement(ElementName = "ceb_doc_gro_id")]
    [DataMember]
    public  string __DocumentGroupId = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("ta_document_group_id", false, typeof(string), "string")]
    public string DocumentGroupId
    {
      get
      {
        return __DocumentGroupId;
      }
      set
      {
        __DocumentGroupIdSpecified = true;
        __DocumentGroupId = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __DocumentTypeIdSpecified;
    [XmlElement(ElementName = "ceb_doc_typ_id")]
    [DataMember]
    public  string __DocumentTypeId = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("ta_document_type_id", false, typeof(string), "string")]
    public string DocumentTypeId
    {
      get
      {
        return __DocumentTypeId;
      }
      set
      {
        __DocumentTypeIdSpecified = true;
        __DocumentTypeId = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __IsPartiallyFilledSpecified;
     [XmlElement("is_part")]
     [DataMember]
     public bool __IsPartiallyFilled;
    [XmlIgnore]
    [ColumnAttributes("is_partially_filled", true, typeof(bool), "bool")]
    public bool IsPartiallyFilled
    {
      get
      {
        return __IsPartiallyFilled;
      }
      set
      {
        __IsPartiallyFilledSpecified = true;
        __IsPartiallyFilled = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __RootFolderPositionSpecified;
     [XmlElement("in_root_folder_pos")]
     [DataMember]
     public int __RootFolderPositionFilled;
    [XmlIgnore]
    [ColumnAttributes("in_root_folder_position", true, typeof(int), "uint")]
    public int RootFolderPosition
    {
      get
      {
        return __RootFolderPositionFilled;
      }
      set
      {
        __RootFolderPositionSpecified = true;
        __RootFolderPositionFilled = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __SubfolderPositionSpecified;
     [XmlElement("in_sub_folder_pos")]
     [DataMember]
     public int __SubfolderPositionFilled;
    [XmlIgnore]
    [ColumnAttributes("in_sub_folder_position", true, typeof(int), "uint")]
    public int SubfolderPosition
    {
      get
      {
        return __SubfolderPositionFilled;
      }
      set
      {
        __SubfolderPositionSpecified = true;
        __SubfolderPositionFilled = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __DisplayNameSpecified;
    [XmlElement(ElementName = "disp_name")]
    [DataMember]
    public  string __DisplayNameFilled = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("display_name", true, typeof(string), "string")]
    public string DisplayName
    {
      get
      {
        return __DisplayNameFilled;
      }
      set
      {
        __DisplayNameSpecified = true;
        __DisplayNameFilled = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __RootFolderIdSpecified;
    [XmlElement(ElementName = "root_fold_id")]
    [DataMember]
    public  string __RootFolderIdFilled = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("root_folder_id", true, typeof(string), "string")]
    public string RootFolderId
    {
      get
      {
        return __RootFolderIdFilled;
      }
      set
      {
        __RootFolderIdSpecified = true;
        __RootFolderIdFilled = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __FullPathWithoutClosestSpecified;
    [XmlElement(ElementName = "path_wo_closest")]
    [DataMember]
    public  string __FullPathWithoutClosestFilled = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("full_path_wo_closest", true, typeof(string), "string")]
    public string FullPathWithoutClosest
    {
      get
      {
        return __FullPathWithoutClosestFilled;
      }
      set
      {
        __FullPathWithoutClosestSpecified = true;
        __FullPathWithoutClosestFilled = value;
      }
     }
     [XmlIgnore]
     [DataMember]
     public bool __ClosestSubfolderSpecified;
    [XmlElement(ElementName = "closest_subfolder")]
    [DataMember]
    public  string __ClosestSubfolderFilled = string.Empty;
    [XmlIgnore]
    [ColumnAttributes("path_closest_subfolder", true, typeof(string), "string")]
    public string ClosestSubfolder
    {
      get
      {
        return __ClosestSubfolderFilled;
      }
      set
      {
        __ClosestSubfolderSpecified = true;
        __ClosestSubfolderFilled = value;
      }
     }
     /// <summary>
     /// Raised only by the IsSystemClassified setter; the string surrogate's setter leaves this
     /// flag unchanged, so setting the value from text does not mark it as given.
     /// </summary>
     [XmlIgnore]
     [DataMember]
     public bool __IsSystemClassifiedSpecified;
     /// <summary>
     /// Held as a byte starting at 2, a value distinct from the 0 and 1 that boolean text maps to.
     /// XmlIgnore keeps it out of XML, which sees only the string surrogate below, while the data
     /// contract carries this byte.
     /// </summary>
     [XmlIgnore]
     [DataMember]
     public byte __IsSystemClassifiedFilled = 2;
    /// <summary>
    /// Gives XmlSerializer a public string read/write member for is_sys_classified. Reading returns
    /// the byte as decimal text, so an untouched record produces 2 and a value set from "true"
    /// produces 1.
    /// </summary>
    [XmlElement(ElementName = "is_sys_classified")]
    public string __IsSystemClassifiedFilledAsString
    {
      get
      {
        return __IsSystemClassifiedFilled.ToString();
      }
      set
      {
        // Boolean text is tried first. bool.TryParse ignores case and surrounding whitespace, so
        // "true" and "True" store 1 and "false" stores 0, then the setter returns.
        bool tmp;
        if (bool.TryParse(value, out tmp))
        {
          var temp = tmp;
          __IsSystemClassifiedFilled = temp == true ? (byte)1 : (byte)0;
          return;
        }

        // Otherwise the text is read as a byte. When byte.TryParse fails, as on "abc", on "300"
        // which overflows a byte, or on null, it leaves temp2 at 0.
        byte temp2;
        if (byte.TryParse(value, out temp2))
        {
          // Reached only after TryParse has accepted the text. XmlConvert.ToByte parses it again
          // under invariant-culture rules and its result replaces temp2, so "7" stores 7.
          temp2 = System.Xml.XmlConvert.ToByte(value);
        }
        // Assigns even when both parses failed, so unrecognised text overwrites any earlier value,
        // including the default 2, with 0.
        __IsSystemClassifiedFilled = temp2;
      }
    }
    /// <summary>
    /// Data-layer view of the same byte with no text conversion; the column metadata declares byte
    /// for it.
    /// </summary>
    [XmlIgnore]
    [ColumnAttributes("is_system_classified", true, typeof(byte), "byte")]
    public byte IsSystemClassified
    {
      get
      {
        return __IsSystemClassifiedFilled;
      }
      // The setter raises the flag and stores the byte unchanged, so values other than 0, 1 and 2
      // are accepted and later appear in XML as their decimal text.
      set
      {
        __IsSystemClassifiedSpecified = true;
        __IsSystemClassifiedFilled = value;
      }
     }
  }

  /// <summary>
  ///Generated class for <publicName/>.
  ///</summary>
  [Serializable()]
  [XmlTypeAttribute(Namespace="urn:www.galtarix.com/reporting/integration")]
  [XmlRootAttribute(Namespace="urn:www.galtarix.com/reporting/integration",ElementName = "sta_kc_doc_fie")]
  public  class StatusKcDocField : StatusKcDocFieldBase
  {

  }
}
