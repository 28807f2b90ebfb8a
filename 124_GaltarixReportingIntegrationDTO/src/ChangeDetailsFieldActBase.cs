/*
 * Holds one field-level change record: field name, column name, row id, and old and new text
 * values. It uses the dual layout of the sibling change-detail classes. XmlSerializer works on
 * public fields with short XmlElement names, while column mapping uses XmlIgnore properties
 * carrying ColumnAttributes. Each property setter marks the matching Specified flag before
 * storing, so only values assigned through properties, or read from XML, count as present.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
	public class ChangeDetailsFieldActBase: ColumnInfo, IChangeDetailsFieldAct
	{
		#region Attributes
		/// <summary>
		/// The key's element name is cha_det_fie_act, with no _key suffix, unlike the key elements
		/// of the sibling classes. XML that is read or built by element name must use this exact
		/// spelling.
		/// </summary>
		[XmlElement("cha_det_fie_act")]
		public int  __ChangeDetailsFieldActKey = -1;
		[XmlElement("bat_edi_key")]
		public int  __BatchEditKey = -1;
		[XmlElement("par_alt_key")]
		public string  __ParentAltKey = string.Empty;
		[XmlElement("doc_id")]
		public string  __DocId = string.Empty;
		[XmlElement("act_dat")]
		public DateTime  __ActionDatetime = DateTime.MinValue;
		[XmlElement("fie_nam")]
		public string  __FieldName = string.Empty;
		[XmlElement("fie_col_nam")]
		public string  __FieldColumnName = string.Empty;
		[XmlElement("comments")]
		public string  __Comments = string.Empty;
		/// <summary>
		/// The oldValue and newValue element names use mixed case, unlike the other abbreviated
		/// names. XML element names are case-sensitive, so incoming XML must match these exact
		/// spellings.
		/// </summary>
		[XmlElement("oldValue")]
		public string  __OldValue = string.Empty;
		[XmlElement("newValue")]
		public string  __NewValue = string.Empty;

		/// <summary>
		/// Each flag pairs by name with its field for XmlSerializer's Specified convention, which
		/// governs whether the element is written. __RowIdSpecified belongs to __RowId, which is
		/// declared further down beside its property.
		/// </summary>
		[XmlIgnore]
		public bool  __ChangeDetailsFieldActKeySpecified = false;
		[XmlIgnore]
		public bool  __BatchEditKeySpecified = false;
		[XmlIgnore]
		public bool  __ParentAltKeySpecified = false;
		[XmlIgnore]
		public bool  __DocIdSpecified = false;
		[XmlIgnore]
		public bool  __ActionTypeSpecified = false;
		[XmlIgnore]
		public bool  __ActionDatetimeSpecified = false;
		[XmlIgnore]
		public bool  __FieldNameSpecified = false;
		[XmlIgnore]
		public bool  __RowIdSpecified = false;
		[XmlIgnore]
		public bool  __FieldColumnNameSpecified = false;
		[XmlIgnore]
		public bool  __IsInteractiveSpecified = false;
		[XmlIgnore]
		public bool  __SequenceNumSpecified = false;
		[XmlIgnore]
		public bool  __CommentsSpecified = false;
		[XmlIgnore]
		public bool  __OldValueSpecified = false;
		[XmlIgnore]
		public bool  __NewValueSpecified = false;

		#endregion

		#region Properties
		/// <summary>
		/// In this class the second ColumnAttributes argument is false for field_name,
		/// field_column_name, comments, old_value and new_value, and true for every other column.
		/// </summary>
		[XmlIgnore, ColumnAttributes("change_details_field_act_key", true, typeof(int), "int")]
		public int  ChangeDetailsFieldActKey
		{
			get
			{
				return __ChangeDetailsFieldActKey;
			}
			set
			{
				// The flag is set unconditionally. Assigning -1 through the property still marks
				// the key as specified.
				__ChangeDetailsFieldActKeySpecified = true;
				__ChangeDetailsFieldActKey = value;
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
		[XmlIgnore, ColumnAttributes("field_name", false, typeof(string), "string")]
		public string  FieldName
		{
			get
			{
				return __FieldName;
			}
			set
			{
				__FieldNameSpecified = true;
				__FieldName = value;
			}
		}
		/// <summary>
		/// The row id is serialized under ro_id. For example, setting RowId = 0 emits an ro_id
		/// element holding 0 because the flag is raised, whereas an untouched record emits none.
		/// </summary>
		[XmlElement("ro_id")]
		public int  __RowId = 0;
		[XmlIgnore, ColumnAttributes("row_id", true, typeof(int), "int")]
		public int  RowId
		{
			get
			{
				return __RowId;
			}
			set
			{
				__RowIdSpecified = true;
				__RowId = value;
			}
		}
		[XmlIgnore, ColumnAttributes("field_column_name", false, typeof(string), "string")]
		public string  FieldColumnName
		{
			get
			{
				return __FieldColumnName;
			}
			set
			{
				__FieldColumnNameSpecified = true;
				__FieldColumnName = value;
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
		[XmlIgnore, ColumnAttributes("old_value", false, typeof(string), "string")]
		public string  OldValue
		{
			get
			{
				return __OldValue;
			}
			set
			{
				// The setter stores null as given, replacing the empty-string default, and the
				// getter then returns null. Callers comparing against string.Empty must allow for
				// that.
				__OldValueSpecified = true;
				__OldValue = value;
			}
		}
		[XmlIgnore, ColumnAttributes("new_value", false, typeof(string), "string")]
		public string  NewValue
		{
			get
			{
				return __NewValue;
			}
			set
			{
				__NewValueSpecified = true;
				__NewValue = value;
			}
		}

		#endregion
	}

}
