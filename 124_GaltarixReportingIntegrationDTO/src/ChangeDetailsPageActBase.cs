/*
 * Holds one page-level action record: page id, an optional other page id, owning document id,
 * reject note and ordering data. Values live in public fields serialized under short XmlElement
 * names. XmlIgnore properties supply ColumnAttributes for column mapping and raise the matching
 * Specified flag on every set. That flag decides whether XmlSerializer writes the element.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
	public class ChangeDetailsPageActBase: ColumnInfo, IChangeDetailsPageAct
	{
		#region Attributes
		/// <summary>
		/// The key starts at -1 until assigned, and writing the field directly leaves its Specified
		/// flag false.
		/// </summary>
		[XmlElement("cha_det_pag_act_key")]
		public int  __ChangeDetailsPageActKey = -1;
		[XmlElement("bat_edi_key")]
		public int  __BatchEditKey = -1;
		[XmlElement("par_alt_key")]
		public string  __ParentAltKey = string.Empty;
		[XmlElement("pag_id")]
		public string  __PageId = string.Empty;
		[XmlElement("oth_pag_id")]
		public string  __OtherPageId = string.Empty;
		[XmlElement("doc_id")]
		public string  __DocId = string.Empty;
		[XmlElement("act_typ")]
		public int  __ActionType = 0;
		[XmlElement("act_dat")]
		public DateTime  __ActionDatetime = DateTime.MinValue;
		[XmlElement("is_int")]
		public bool  __IsInteractive = false;
		[XmlElement("rej_not")]
		public string  __RejectNote = string.Empty;
		[XmlElement("seq_num")]
		public int  __SequenceNum = 0;
		[XmlElement("comments")]
		public string  __Comments = string.Empty;

		/// <summary>
		/// Each flag pairs by name with its field under XmlSerializer's Specified convention.
		/// XmlIgnore keeps the flags themselves out of the XML.
		/// </summary>
		[XmlIgnore]
		public bool  __ChangeDetailsPageActKeySpecified = false;
		[XmlIgnore]
		public bool  __BatchEditKeySpecified = false;
		[XmlIgnore]
		public bool  __ParentAltKeySpecified = false;
		[XmlIgnore]
		public bool  __PageIdSpecified = false;
		[XmlIgnore]
		public bool  __OtherPageIdSpecified = false;
		[XmlIgnore]
		public bool  __DocIdSpecified = false;
		[XmlIgnore]
		public bool  __ActionTypeSpecified = false;
		[XmlIgnore]
		public bool  __ActionDatetimeSpecified = false;
		[XmlIgnore]
		public bool  __IsInteractiveSpecified = false;
		[XmlIgnore]
		public bool  __RejectNoteSpecified = false;
		[XmlIgnore]
		public bool  __SequenceNumSpecified = false;
		[XmlIgnore]
		public bool  __CommentsSpecified = false;

		#endregion

		#region Properties
		[XmlIgnore, ColumnAttributes("change_details_page_act_key", true, typeof(int), "int")]
		public int  ChangeDetailsPageActKey
		{
			get
			{
				return __ChangeDetailsPageActKey;
			}
			set
			{
				__ChangeDetailsPageActKeySpecified = true;
				__ChangeDetailsPageActKey = value;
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
		[XmlIgnore, ColumnAttributes("page_id", true, typeof(string), "string")]
		public string  PageId
		{
			get
			{
				return __PageId;
			}
			set
			{
				__PageIdSpecified = true;
				__PageId = value;
			}
		}
		/// <summary>
		/// The second ColumnAttributes argument is false here, as it is for doc_id and comments in
		/// this class; every other column passes true.
		/// </summary>
		[XmlIgnore, ColumnAttributes("other_page_id", false, typeof(string), "string")]
		public string  OtherPageId
		{
			get
			{
				return __OtherPageId;
			}
			set
			{
				__OtherPageIdSpecified = true;
				__OtherPageId = value;
			}
		}
		/// <summary>
		/// Here doc_id carries false as the second ColumnAttributes argument, while the document
		/// action class passes true for its doc_id column.
		/// </summary>
		[XmlIgnore, ColumnAttributes("doc_id", false, typeof(string), "string")]
		public string  DocId
		{
			get
			{
				return __DocId;
			}
			set
			{
				__DocIdSpecified = true;
				__DocId = value;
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
		[XmlIgnore, ColumnAttributes("reject_note", true, typeof(string), "string")]
		public string  RejectNote
		{
			get
			{
				return __RejectNote;
			}
			set
			{
				// The setter accepts any string, including null or empty. Assigning string.Empty
				// still raises the flag, so an empty rej_not element is written.
				__RejectNoteSpecified = true;
				__RejectNote = value;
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
				// The sequence number defaults to 0. Only the flag shows whether 0 was assigned or
				// never set.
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
