/*
 * Holds one general action record that carries no document, folder, page or field identifier, only
 * its own key, batch key and parent key. Public fields with short XmlElement names hold the values
 * for XmlSerializer. XmlIgnore properties expose the same values with ColumnAttributes metadata
 * and mark the matching Specified flag whenever they are set.
 */
using Galtarix.Reporting.Integration.DataLayer;
using System;
using System.Xml.Serialization;
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.DTO
{
	public class ChangeDetailsGeneralActBase: ColumnInfo, IChangeDetailsGeneralAct
	{
		#region Attributes
		/// <summary>
		/// Defaults are -1 for keys, string.Empty for text, 0 and false for numbers and flags, and
		/// DateTime.MinValue for the date. Only the Specified flags show whether a value was
		/// actually assigned.
		/// </summary>
		[XmlElement("cha_det_gen_act_key")]
		public int  __ChangeDetailsGeneralActKey = -1;
		[XmlElement("bat_edi_key")]
		public int  __BatchEditKey = -1;
		[XmlElement("par_alt_key")]
		public string  __ParentAltKey = string.Empty;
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
		/// Each flag pairs by name with its field, and XmlSerializer writes the field's element
		/// only while the flag is true.
		/// </summary>
		[XmlIgnore]
		public bool  __ChangeDetailsGeneralActKeySpecified = false;
		[XmlIgnore]
		public bool  __BatchEditKeySpecified = false;
		[XmlIgnore]
		public bool  __ParentAltKeySpecified = false;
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
		[XmlIgnore, ColumnAttributes("change_details_general_act_key", true, typeof(int), "int")]
		public int  ChangeDetailsGeneralActKey
		{
			get
			{
				return __ChangeDetailsGeneralActKey;
			}
			set
			{
				__ChangeDetailsGeneralActKeySpecified = true;
				__ChangeDetailsGeneralActKey = value;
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
				// Assigning DateTime.MinValue here still raises the flag, so an act_dat element
				// holding MinValue is written. That differs from a record whose date was never
				// set.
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
