/*
 * A folder record of a batch action, with two faces. The double-underscore public fields are what
 * XmlSerializer writes under the short element names. The XmlIgnore properties carry
 * ColumnAttributes, so GetFields and SetFields see them and not the fields. Each setter raises the
 * matching Specified flag, and XmlSerializer writes a field only while that flag is true.
 */
using System;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DataLayer;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
    /// <summary>
    /// Root element "fol": one folder of a batch action. Each value reaches the XML only once its
    /// property setter has raised the Specified flag.
    /// </summary>
    [Serializable, XmlType(Namespace = "urn:www.galtarix.com/reporting/integration"), XmlRoot(Namespace = "urn:www.galtarix.com/reporting/integration", ElementName = "fol")]
    public class Folder : ColumnInfo, IFolder
    {
        /// <summary>
        /// XmlSerializer pairs this field with __FolderKeySpecified by name. Deserializing a
        /// document that contains fol_key sets that flag as well.
        /// </summary>
        [XmlElement("fol_key")]
        public int __FolderKey = -1;
        /// <summary>
        /// The flag is XmlIgnore'd so that it is not written as an element of its own.
        /// </summary>
        [XmlIgnore]
        public bool __FolderKeySpecified;
        /// <summary>
        /// The -1 default is never written unless the setter runs, because the flag starts false.
        /// </summary>
        [XmlElement("kc_bat_act_key")]
        public int __KcBatchActionKey = -1;
        [XmlIgnore]
        public bool __KcBatchActionKeySpecified;
        /// <summary>
        /// Assigning the field directly bypasses the flag, and the value then stays out of the XML.
        /// </summary>
        [XmlElement("par_alt_key")]
        public string __ParentAltKey = String.Empty;
        [XmlIgnore]
        public bool __ParentAltKeySpecified;
        [XmlElement("fol_id")]
        public string __FolderId = String.Empty;
        [XmlIgnore]
        public bool __FolderIdSpecified;
        [XmlElement("fol_nam")]
        public string __FolderName = String.Empty;
        [XmlIgnore]
        public bool __FolderNameSpecified;

        [XmlIgnore]
        [ColumnAttributes("folder_key", true, typeof(int), "int")]
        public int FolderKey
        {
            get { return __FolderKey; }
            // The flag is raised even when the value equals the current one. So new Folder {
            // FolderKey = -1 } still writes a fol_key element with -1.
            set { __FolderKeySpecified = true; __FolderKey = value; }
        }

        [XmlIgnore]
        [ColumnAttributes("kc_batch_action_key", true, typeof(int), "int")]
        public int KcBatchActionKey
        {
            get { return __KcBatchActionKey; }
            set { __KcBatchActionKeySpecified = true; __KcBatchActionKey = value; }
        }

        [XmlIgnore]
        [ColumnAttributes("parent_alt_key", true, typeof(string), "string")]
        public string ParentAltKey
        {
            get { return __ParentAltKey; }
            set { __ParentAltKeySpecified = true; __ParentAltKey = value; }
        }

        [XmlIgnore]
        [ColumnAttributes("folder_id", true, typeof(string), "string")]
        public string FolderId
        {
            get { return __FolderId; }
            set { __FolderIdSpecified = true; __FolderId = value; }
        }

        /// <summary>
        /// This is the only member marked not required, so ValidateRequiredProperties ignores an
        /// empty FolderName.
        /// </summary>
        [XmlIgnore]
        [ColumnAttributes("folder_name", false, typeof(string), "string")]
        public string FolderName
        {
            get { return __FolderName; }
            set { __FolderNameSpecified = true; __FolderName = value; }
        }
    }
}
