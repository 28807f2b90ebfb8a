/*
 * Holds one document-level action record that is mapped both to XML and to database columns. Each
 * value is stored in a public field with a short XmlElement name, and XmlSerializer reads and
 * writes those fields. Each value also has a property marked XmlIgnore and ColumnAttributes, which
 * supplies the column name and type for column mapping. Every property setter raises a companion
 * Specified flag before it stores the value. The flag is how a caller, and XmlSerializer, tell an
 * assigned value apart from an untouched default.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
	public class ChangeDetailsDocActBase: ColumnInfo, IChangeDetailsDocAct
	{
		#region Attributes
		[XmlElement("cha_det_doc_act_key")]
		public int  __ChangeDetailsDocActKey = -1;
		[XmlElement("bat_edi_key")]
		public int  __BatchEditKey = -1;
		[XmlElement("par_alt_key")]
		public string  __ParentAltKey = string.Empty;
		[XmlElement("doc_id")]
		public string  __DocId = string.Empty;
		[XmlElement("act_dat")]
		public DateTime  __ActionDatetime = DateTime.MinValue;
		[XmlElement("oth_doc_id")]
		public string  __OtherDocId = string.Empty;
		[XmlElement("exp_con")]
		public string  __ExportConnector = string.Empty;
		[XmlElement("exp_doc_id")]
		public string  __ExportDocId = string.Empty;
		[XmlElement("rej_not")]
		public string  __RejectNote = string.Empty;
		[XmlElement("comments")]
		public string  __Comments = string.Empty;

		/// <summary>
		/// Each flag pairs by name with the field that drops the Specified suffix. XmlSerializer
		/// writes that field's element only when the flag is true, and sets the flag when it reads
		/// the element. XmlIgnore keeps the flag itself out of the XML.
		/// </summary>
		[XmlIgnore]
		public bool  __ChangeDetailsDocActKeySpecified = false;
		[XmlIgnore]
		public bool  __BatchEditKeySpecified = false;
		[XmlIgnore]
		public bool  __ParentAltKeySpecified = false;
		[XmlIgnore]
		public bool  __DocIdSpecified = false;
		/// <summary>
		/// The flags for ActionType, IsInteractive, IsProcessingCompleted and SequenceNum are
		/// listed here, but their fields are declared further down beside their properties. The
		/// name links each pair, not the position.
		/// </summary>
		[XmlIgnore]
		public bool  __ActionTypeSpecified = false;
		[XmlIgnore]
		public bool  __ActionDatetimeSpecified = false;
		[XmlIgnore]
		public bool  __OtherDocIdSpecified = false;
		[XmlIgnore]
		public bool  __ExportConnectorSpecified = false;
		[XmlIgnore]
		public bool  __ExportDocIdSpecified = false;
		[XmlIgnore]
		public bool  __IsInteractiveSpecified = false;
		[XmlIgnore]
		public bool  __IsProcessingCompletedSpecified = false;
		[XmlIgnore]
		public bool  __RejectNoteSpecified = false;
		[XmlIgnore]
		public bool  __SequenceNumSpecified = false;
		[XmlIgnore]
		public bool  __CommentsSpecified = false;

		#endregion

		#region Properties
		/// <summary>
		/// The arguments are the column name, a flag, the CLR type and the type name as a string.
		/// In this class the flag is false only for other_doc_id and comments.
		/// </summary>
		[XmlIgnore, ColumnAttributes("change_details_doc_act_key", true, typeof(int), "int")]
		public int  ChangeDetailsDocActKey
		{
			get
			{
				return __ChangeDetailsDocActKey;
			}
			set
			{
				// The setter never compares values. Assigning the default -1 still marks the key
				// specified, so its element is written as -1.
				__ChangeDetailsDocActKeySpecified = true;
				__ChangeDetailsDocActKey = value;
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
		[XmlIgnore, ColumnAttributes("doc_id", true, typeof(string), "string")]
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
		/// <summary>
		/// Zero is a legal int, so the flag alone separates the two cases. Setting ActionType = 0
		/// through the property emits an act_typ element holding 0; leaving it untouched emits no
		/// act_typ element.
		/// </summary>
		[XmlElement("act_typ")]
		public int  __ActionType = 0;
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
		[XmlIgnore, ColumnAttributes("other_doc_id", false, typeof(string), "string")]
		public string  OtherDocId
		{
			get
			{
				return __OtherDocId;
			}
			set
			{
				__OtherDocIdSpecified = true;
				__OtherDocId = value;
			}
		}
		[XmlIgnore, ColumnAttributes("export_connector", true, typeof(string), "string")]
		public string  ExportConnector
		{
			get
			{
				return __ExportConnector;
			}
			set
			{
				__ExportConnectorSpecified = true;
				__ExportConnector = value;
			}
		}
		[XmlIgnore, ColumnAttributes("export_doc_id", true, typeof(string), "string")]
		public string  ExportDocId
		{
			get
			{
				return __ExportDocId;
			}
			set
			{
				__ExportDocIdSpecified = true;
				__ExportDocId = value;
			}
		}
		[XmlElement("is_int")]
		public bool  __IsInteractive = false;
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
		/// <summary>
		/// Like the other late-declared fields, this one is written only when its flag has been
		/// raised. Before any assignment, false is the value the getter returns.
		/// </summary>
		[XmlElement("is_proc_comp")]
		public bool  __IsProcessingCompleted = false;
		[XmlIgnore, ColumnAttributes("is_processing_completed", true, typeof(bool), "bool")]
		public bool  IsProcessingCompleted
		{
			get
			{
				return __IsProcessingCompleted;
			}
			set
			{
				__IsProcessingCompletedSpecified = true;
				__IsProcessingCompleted = value;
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
				__RejectNoteSpecified = true;
				__RejectNote = value;
			}
		}
		[XmlElement("seq_num")]
		public int  __SequenceNum = 0;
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
