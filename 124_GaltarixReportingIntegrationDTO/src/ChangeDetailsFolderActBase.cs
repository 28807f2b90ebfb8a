/*
 * Holds one folder-level action record, identified by folder id plus batch and parent keys, for
 * XML exchange and column mapping. All backing fields are declared together at the top, each under
 * a short XmlElement name. The properties below carry the column metadata instead and mark the
 * matching Specified flag on every assignment. XmlSerializer reads those flags to decide which
 * elements are present.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
	public class ChangeDetailsFolderActBase: ColumnInfo, IChangeDetailsFolderAct
	{
		#region Attributes
		/// <summary>
		/// The key starts at -1 until assigned. Writing the field directly bypasses
		/// __ChangeDetailsFolderActKeySpecified.
		/// </summary>
		[XmlElement("cha_det_fol_act_key")]
		public int  __ChangeDetailsFolderActKey = -1;
		[XmlElement("bat_edi_key")]
		public int  __BatchEditKey = -1;
		[XmlElement("par_alt_key")]
		public string  __ParentAltKey = string.Empty;
		[XmlElement("fol_id")]
		public string  __FolderId = string.Empty;
		[XmlElement("act_typ")]
		public int  __ActionType = 0;
		[XmlElement("is_int")]
		public bool  __IsInteractive = false;
		[XmlElement("act_dat")]
		public DateTime  __ActionDatetime = DateTime.MinValue;
		[XmlElement("seq_num")]
		public int  __SequenceNum = 0;
		[XmlElement("comments")]
		public string  __Comments = string.Empty;

		/// <summary>
		/// Each flag pairs by name with its field for XmlSerializer's Specified convention.
		/// XmlIgnore keeps the flags themselves out of the XML.
		/// </summary>
		[XmlIgnore]
		public bool  __ChangeDetailsFolderActKeySpecified = false;
		[XmlIgnore]
		public bool  __BatchEditKeySpecified = false;
		[XmlIgnore]
		public bool  __ParentAltKeySpecified = false;
		[XmlIgnore]
		public bool  __FolderIdSpecified = false;
		[XmlIgnore]
		public bool  __ActionTypeSpecified = false;
		[XmlIgnore]
		public bool  __IsInteractiveSpecified = false;
		[XmlIgnore]
		public bool  __ActionDatetimeSpecified = false;
		[XmlIgnore]
		public bool  __SequenceNumSpecified = false;
		[XmlIgnore]
		public bool  __CommentsSpecified = false;

		#endregion

		#region Properties
		/// <summary>
		/// In this class the second ColumnAttributes argument is false only for comments.
		/// </summary>
		[XmlIgnore, ColumnAttributes("change_details_folder_act_key", true, typeof(int), "int")]
		public int  ChangeDetailsFolderActKey
		{
			get
			{
				return __ChangeDetailsFolderActKey;
			}
			set
			{
				__ChangeDetailsFolderActKeySpecified = true;
				__ChangeDetailsFolderActKey = value;
			}
		}
		[XmlIgnore, ColumnAttributes("batch_edit_key", true, typeof(int), "int")]
		public int  BatchEditKey
		{
			get
			{
				return __BatchEditKey;
			}
			set
			{
				__BatchEditKeySpecified = true;
				__BatchEditKey = value;
			}
		}
		[XmlIgnore, ColumnAttributes("parent_alt_key", true, typeof(string), "string")]
		public string  ParentAltKey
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
		[XmlIgnore, ColumnAttributes("folder_id", true, typeof(string), "string")]
		public string  FolderId
		{
			get
			{
				return __FolderId;
			}
			set
			{
				__FolderIdSpecified = true;
				__FolderId = value;
			}
		}
		[XmlIgnore, ColumnAttributes("action_type", true, typeof(int), "int")]
		public int  ActionType
		{
			get
			{
				return __ActionType;
			}
			set
			{
				__ActionTypeSpecified = true;
				__ActionType = value;
			}
		}
		[XmlIgnore, ColumnAttributes("is_interactive", true, typeof(bool), "bool")]
		public bool  IsInteractive
		{
			get
			{
				return __IsInteractive;
			}
			set
			{
				__IsInteractiveSpecified = true;
				__IsInteractive = value;
			}
		}
		[XmlIgnore, ColumnAttributes("action_datetime", true, typeof(DateTime), "DateTime")]
		public DateTime  ActionDatetime
		{
			get
			{
				return __ActionDatetime;
			}
			set
			{
				__ActionDatetimeSpecified = true;
				__ActionDatetime = value;
			}
		}
		[XmlIgnore, ColumnAttributes("sequence_num", true, typeof(int), "int")]
		public int  SequenceNum
		{
			get
			{
				return __SequenceNum;
			}
			set
			{
				__SequenceNumSpecified = true;
				__SequenceNum = value;
			}
		}
		[XmlIgnore, ColumnAttributes("comments", false, typeof(string), "string")]
		public string  Comments
		{
			get
			{
				return __Comments;
			}
			set
			{
				__CommentsSpecified = true;
				__Comments = value;
			}
		}

		#endregion
	}

}
