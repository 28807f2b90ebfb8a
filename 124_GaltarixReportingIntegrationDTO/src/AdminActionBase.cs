using Galtarix.Reporting.Integration.DataLayer;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using System;
using System.ComponentModel;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration.DTO
{
	/// <summary>
	/// <para>
	/// Container for a "Administration action" table row.
	/// </para>
	/// </summary>
	public class AdminActionBase : ColumnInfo, IAdminAction
	{
		#region Fields

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __AdminActionKeySpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __AdminActionIdSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __EtlJobKeySpecified;

		/// <summary>
		/// The internal member variable of the action_id property.
		/// </summary>
		[XmlElement("act_id")]
		public int __ActionId;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionIdSpecified;

		/// <summary>
		/// The internal member variable of the action_type_id property.
		/// </summary>
		[XmlElement("act_typ_id")]
		public int __ActionTypeId;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionTypeIdSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionModNameSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionModIdSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionUserSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionUserFullnameSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionUserTypeSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionStationIdSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionMachineNameSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionProductIdSpecified;

		/// <summary>
		/// The internal member variable of the action_site_id property.
		/// </summary>
		[XmlElement("act_sit_id")]
		public int __ActionSiteId;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionSiteIdSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionSiteNameSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ActionDatetimeSpecified;

		/// <summary>
		/// The internal member variable of the context_id property.
		/// </summary>
		[XmlElement("con_id")]
		public int __ContextId;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __ContextIdSpecified;

		/// <summary>
		/// The internal member variable of the sequence_num property.
		/// </summary>
		[XmlElement("seq_num")]
		public int __SequenceNum;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __SequenceNumSpecified;

		/// <summary>
		/// The internal member variable of the p1_type property.
		/// </summary>
		[XmlElement("p1_typ")]
		public int __P1Type;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P1TypeSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P1ValueSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P1VersionSpecified;

		/// <summary>
		/// The internal member variable of the p2_type property.
		/// </summary>
		[XmlElement("p2_typ")]
		public int __P2Type;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P2TypeSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P2ValueSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P2VersionSpecified;

		/// <summary>
		/// The internal member variable of the p3_type property.
		/// </summary>
		[XmlElement("p3_typ")]
		public int __P3Type;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P3TypeSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P3ValueSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P3VersionSpecified;

		/// <summary>
		/// The internal member variable of the p4_type property.
		/// </summary>
		[XmlElement("p4_typ")]
		public int __P4Type;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P4TypeSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P4ValueSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P4VersionSpecified;

		/// <summary>
		/// The internal member variable of the p5_type property.
		/// </summary>
		[XmlElement("p5_typ")]
		public int __P5Type;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P5TypeSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P5ValueSpecified;

		/// <summary>
		/// The field holding the information whether this field was previously set or not.
		/// </summary>
		[XmlIgnore]
		public bool __P5VersionSpecified;

		/// <summary>
		/// The internal member variable of the admin_action_key property.
		/// </summary>
		[XmlElement("adm_act_key")]
		public int __AdminActionKey = -1;

		/// <summary>
		/// The internal member variable of the admin_action_id property.
		/// </summary>
		[XmlElement("adm_act_id")]
		public string __AdminActionId = string.Empty;

		/// <summary>
		/// The internal member variable of the etl_job_key property.
		/// </summary>
		[XmlElement("etl_job_key")]
		public int __EtlJobKey = -1;

		/// <summary>
		/// The internal member variable of the action_mod_name property.
		/// </summary>
		[XmlElement("act_mod_nam")]
		public string __ActionModName = string.Empty;

		/// <summary>
		/// The internal member variable of the action_mod_id property.
		/// </summary>
		[XmlElement("act_mod_id")]
		public string __ActionModId = string.Empty;

		/// <summary>
		/// The internal member variable of the action_user property.
		/// </summary>
		[XmlElement("act_use")]
		public string __ActionUser = string.Empty;

		/// <summary>
		/// The internal member variable of the action_user_fullname property.
		/// </summary>
		[XmlElement("act_use_ful")]
		public string __ActionUserFullname = string.Empty;

		/// <summary>
		/// The internal member variable of the action_user_type property.
		/// </summary>
		[XmlElement("act_use_typ")]
		public int __ActionUserType = -1;

		/// <summary>
		/// The internal member variable of the action_station_id property.
		/// </summary>
		[XmlElement("act_sta_id")]
		public string __ActionStationId = string.Empty;

		/// <summary>
		/// The internal member variable of the action_machine_name property.
		/// </summary>
		[XmlElement("act_mac_nam")]
		public string __ActionMachineName = string.Empty;

		/// <summary>
		/// The internal member variable of the action_product_id property.
		/// </summary>
		[XmlElement("act_pro_id")]
		public int __ActionProductId = -1;

		/// <summary>
		/// The internal member variable of the action_site_name property.
		/// </summary>
		[XmlElement("act_sit_nam")]
		public string __ActionSiteName = string.Empty;

		/// <summary>
		/// The internal member variable of the action_datetime property.
		/// </summary>
		[XmlElement("act_dat")]
		public DateTime __ActionDatetime = DateTime.MinValue;

		/// <summary>
		/// The internal member variable of the p1_value property.
		/// </summary>
		[XmlElement("p1_val")]
		public string __P1Value = string.Empty;

		/// <summary>
		/// The internal member variable of the p1_version property.
		/// </summary>
		[XmlElement("p1_ver")]
		public string __P1Version = string.Empty;

		/// <summary>
		/// The internal member variable of the p2_value property.
		/// </summary>
		[XmlElement("p2_val")]
		public string __P2Value = string.Empty;

		/// <summary>
		/// The internal member variable of the p2_version property.
		/// </summary>
		[XmlElement("p2_ver")]
		public string __P2Version = string.Empty;

		/// <summary>
		/// The internal member variable of the p3_value property.
		/// </summary>
		[XmlElement("p3_val")]
		public string __P3Value = string.Empty;

		/// <summary>
		/// The internal member variable of the p3_version property.
		/// </summary>
		[XmlElement("p3_ver")]
		public string __P3Version = string.Empty;

		/// <summary>
		/// The internal member variable of the p4_value property.
		/// </summary>
		[XmlElement("p4_val")]
		public string __P4Value = string.Empty;

		/// <summary>
		/// The internal member variable of the p4_version property.
		/// </summary>
		[XmlElement("p4_ver")]
		public string __P4Version = string.Empty;

		/// <summary>
		/// The internal member variable of the p5_value property.
		/// </summary>
		[XmlElement("p5_val")]
		public string __P5Value = string.Empty;

		/// <summary>
		/// The internal member variable of the p5_version property.
		/// </summary>
		[XmlElement("p5_ver")]
		public string __P5Version = string.Empty;

		#endregion Fields

		#region Initialization

		/// <summary>
		/// Initializes a new instance of the Galtarix.Reporting.Integration.DTO.AdminActionBase class.
		/// </summary>
		public AdminActionBase()
		{
		}

		#endregion Initialization

		#region Properties

		/// <summary>
		/// Gets or sets the admin action key.
		/// </summary>
		/// <value>The admin action key.</value>
		[ColumnAttributes("admin_action_key", true, typeof(int), "int")]
		[XmlIgnore]
		public int AdminActionKey
		{
			// Until the setter runs, this returns -1, the field's initial value. Check
			// __AdminActionKeySpecified to tell "never set" apart from a real -1.
			get { return __AdminActionKey; }
			// The flag goes up on every assignment, even when the value equals the default. No
			// property path ever clears it again; only writing false to the public flag does.
			set
			{
				// Marking the value as set is what lets it reach the XML. The serializer pairs the
				// public field __AdminActionKey with __AdminActionKeySpecified and writes the
				// adm_act_key element only while that flag is true. A value written straight to
				// the field without raising the flag is left out.
				__AdminActionKeySpecified = true;
				__AdminActionKey = value;
			}
		}

		/// <summary>
		/// Gets or sets the admin action id.
		/// </summary>
		/// <value>The admin action id.</value>
		[ColumnAttributes("admin_action_id", true, typeof(string), "string")]
		[XmlIgnore]
		public string AdminActionId
		{
			// An unset id reads as an empty string, not null. Assigning null through the setter
			// still marks the value as set.
			get { return __AdminActionId; }
			set
			{
				__AdminActionIdSpecified = true;
				__AdminActionId = value;
			}
		}

		/// <summary>
		/// Gets or sets the etl job key.
		/// </summary>
		/// <value>The etl job key.</value>
		[ColumnAttributes("etl_job_key", true, typeof(int), "int")]
		[XmlIgnore]
		public int EtlJobKey
		{
			// Like AdminActionKey, an unset key reads as -1.
			get { return __EtlJobKey; }
			set
			{
				__EtlJobKeySpecified = true;
				__EtlJobKey = value;
			}
		}

		/// <summary>
		/// Gets or sets the action id (the currently performed action).
		/// </summary>
		/// <value>The action id.</value>
		[ColumnAttributes("action_id", true, typeof(int), "int")]
		[XmlIgnore]
		public int ActionId
		{
			// This field has no initializer, so an unset action id reads as 0. That 0 cannot be
			// told apart from an assigned 0 except by __ActionIdSpecified.
			get { return __ActionId; }
			set
			{
				__ActionIdSpecified = true;
				__ActionId = value;
			}
		}

		/// <summary>
		/// Gets or sets the action type id (the currently performed action).
		/// </summary>
		/// <value>The action type id.</value>
		[ColumnAttributes("action_type_id", true, typeof(int), "int")]
		[XmlIgnore]
		public int ActionTypeId
		{
			// An unset action type id reads as 0, like ActionId.
			get { return __ActionTypeId; }
			set
			{
				__ActionTypeIdSpecified = true;
				__ActionTypeId = value;
			}
		}

		/// <summary>
		/// Gets or sets the action mod name.
		/// </summary>
		/// <value>The action mod name.</value>
		[ColumnAttributes("action_mod_name", true, typeof(string), "string")]
		[XmlIgnore]
		public string ActionModName
		{
			get { return __ActionModName; }
			set
			{
				// Every property in this class follows the same pairing. The setter raises the
				// matching Specified flag so the backing field is serialized. On deserialization
				// the serializer fills the public field directly and raises the flag itself when
				// the element is present, and this setter does not run.
				__ActionModNameSpecified = true;
				__ActionModName = value;
			}
		}

		/// <summary>
		/// Gets or sets the action mod id.
		/// </summary>
		/// <value>The action mod id.</value>
		[ColumnAttributes("action_mod_id", true, typeof(string), "string")]
		[XmlIgnore]
		public string ActionModId
		{
			get { return __ActionModId; }
			set
			{
				__ActionModIdSpecified = true;
				__ActionModId = value;
			}
		}

		/// <summary>
		/// Gets or sets the action user.
		/// </summary>
		/// <value>The action user.</value>
		[ColumnAttributes("action_user", true, typeof(string), "string")]
		[XmlIgnore]
		public string ActionUser
		{
			get { return __ActionUser; }
			set
			{
				__ActionUserSpecified = true;
				__ActionUser = value;
			}
		}

		/// <summary>
		/// Gets or sets the action user fullname.
		/// </summary>
		/// <value>The action user fullname.</value>
		[ColumnAttributes("action_user_fullname", false, typeof(string), "string")]
		[XmlIgnore]
		public string ActionUserFullname
		{
			get { return __ActionUserFullname; }
			set
			{
				__ActionUserFullnameSpecified = true;
				__ActionUserFullname = value;
			}
		}

		/// <summary>
		/// Gets or sets the action user type.
		/// </summary>
		/// <value>The action user type.</value>
		[ColumnAttributes("action_user_type", true, typeof(int), "int")]
		[XmlIgnore]
		public int ActionUserType
		{
			// An unset user type reads as -1, because the backing field starts at -1.
			get { return __ActionUserType; }
			set
			{
				__ActionUserTypeSpecified = true;
				__ActionUserType = value;
			}
		}

		/// <summary>
		/// Gets or sets the action station id.
		/// </summary>
		/// <value>The action station id.</value>
		[ColumnAttributes("action_station_id", true, typeof(string), "string")]
		[XmlIgnore]
		public string ActionStationId
		{
			get { return __ActionStationId; }
			set
			{
				__ActionStationIdSpecified = true;
				__ActionStationId = value;
			}
		}

		/// <summary>
		/// Gets or sets the action machine name.
		/// </summary>
		/// <value>The action machine name.</value>
		[ColumnAttributes("action_machine_name", true, typeof(string), "string")]
		[XmlIgnore]
		public string ActionMachineName
		{
			get { return __ActionMachineName; }
			set
			{
				__ActionMachineNameSpecified = true;
				__ActionMachineName = value;
			}
		}

		/// <summary>
		/// Gets or sets the action product id.
		/// </summary>
		/// <value>The action product id.</value>
		[ColumnAttributes("action_product_id", true, typeof(int), "int")]
		[XmlIgnore]
		public int ActionProductId
		{
			// An unset product id reads as -1.
			get { return __ActionProductId; }
			set
			{
				__ActionProductIdSpecified = true;
				__ActionProductId = value;
			}
		}

		/// <summary>
		/// Gets or sets the action site id.
		/// </summary>
		/// <value>The action site id.</value>
		[ColumnAttributes("action_site_id", false, typeof(int), "int")]
		[XmlIgnore]
		public int ActionSiteId
		{
			// This field has no initializer, so an unset site id reads as 0, not -1 like the other
			// keys.
			get { return __ActionSiteId; }
			set
			{
				__ActionSiteIdSpecified = true;
				__ActionSiteId = value;
			}
		}

		/// <summary>
		/// Gets or sets the action site name.
		/// </summary>
		/// <value>The action site name.</value>
		[ColumnAttributes("action_site_name", true, typeof(string), "string")]
		[XmlIgnore]
		public string ActionSiteName
		{
			get { return __ActionSiteName; }
			set
			{
				__ActionSiteNameSpecified = true;
				__ActionSiteName = value;
			}
		}

		/// <summary>
		/// Gets or sets the action datetime.
		/// </summary>
		/// <value>The action datetime.</value>
		[ColumnAttributes("action_datetime", true, typeof(DateTime), "DateTime")]
		[XmlIgnore]
		public DateTime ActionDatetime
		{
			// An unset timestamp reads as DateTime.MinValue. Test __ActionDatetimeSpecified rather
			// than comparing with MinValue when deciding whether a time was recorded.
			get { return __ActionDatetime; }
			set
			{
				__ActionDatetimeSpecified = true;
				__ActionDatetime = value;
			}
		}

		/// <summary>
		/// Gets or sets the context id (the common call flow).
		/// </summary>
		/// <value>The context id.</value>
		[ColumnAttributes("context_id", true, typeof(int), "int")]
		[XmlIgnore]
		public int ContextId
		{
			// An unset context id reads as 0.
			get { return __ContextId; }
			set
			{
				__ContextIdSpecified = true;
				__ContextId = value;
			}
		}

		/// <summary>
		/// Gets or sets the sequence number.
		/// </summary>
		/// <value>The sequence number.</value>
		[ColumnAttributes("sequence_num", true, typeof(int), "int")]
		[XmlIgnore]
		public int SequenceNum
		{
			// An unset sequence number reads as 0. Its flag is the only way to tell "not given"
			// from a first position of 0.
			get { return __SequenceNum; }
			set
			{
				__SequenceNumSpecified = true;
				__SequenceNum = value;
			}
		}

		/// <summary>
		/// Gets or sets the type of the P1.
		/// </summary>
		/// <value>The type of the P1.</value>
		[ColumnAttributes("p1_type", false, typeof(int), "int")]
		[XmlIgnore]
		public int P1Type
		{
			// The five parameter slots P1 to P5 share one layout: an int type that reads 0 until
			// set, plus value and version strings that read empty until set. Each of the three has
			// its own Specified flag. A slot can therefore be partly set, for example only
			// P1Value, and only that element is then written.
			get { return __P1Type; }
			set
			{
				__P1TypeSpecified = true;
				__P1Type = value;
			}
		}

		/// <summary>
		/// Gets or sets the P1 internal value.
		/// </summary>
		/// <value>The P1 internal value.</value>
		[ColumnAttributes("p1_value", false, typeof(string), "string")]
		[XmlIgnore]
		public string P1Value
		{
			// An unset value reads as an empty string. Setting it does not raise
			// __P1TypeSpecified, so the type is serialized only if it was set separately.
			get { return __P1Value; }
			set
			{
				__P1ValueSpecified = true;
				__P1Value = value;
			}
		}

		/// <summary>
		/// Gets or sets the P1 external value (visible value).
		/// </summary>
		/// <value>The P1 external value (visible value).</value>
		[ColumnAttributes("p1_version", false, typeof(string), "string")]
		[XmlIgnore]
		public string P1Version
		{
			// The version string is tracked apart from P1Value. Setting one leaves the other's
			// flag untouched.
			get { return __P1Version; }
			set
			{
				__P1VersionSpecified = true;
				__P1Version = value;
			}
		}

		/// <summary>
		/// Gets or sets the type of the P2.
		/// </summary>
		/// <value>The type of the P2.</value>
		[ColumnAttributes("p2_type", false, typeof(int), "int")]
		[XmlIgnore]
		public int P2Type
		{
			// Same rules as P1Type: 0 until set, and serialized only after assignment.
			get { return __P2Type; }
			set
			{
				__P2TypeSpecified = true;
				__P2Type = value;
			}
		}

		/// <summary>
		/// Gets or sets the P2 internal value.
		/// </summary>
		/// <value>The P2 internal value.</value>
		[ColumnAttributes("p2_value", false, typeof(string), "string")]
		[XmlIgnore]
		public string P2Value
		{
			get { return __P2Value; }
			set
			{
				__P2ValueSpecified = true;
				__P2Value = value;
			}
		}

		/// <summary>
		/// Gets or sets the P2 external value (visible value).
		/// </summary>
		/// <value>The P2 external value (visible value).</value>
		[ColumnAttributes("p2_version", false, typeof(string), "string")]
		[XmlIgnore]
		public string P2Version
		{
			get { return __P2Version; }
			set
			{
				__P2VersionSpecified = true;
				__P2Version = value;
			}
		}

		/// <summary>
		/// Gets or sets the type of the P3.
		/// </summary>
		/// <value>The type of the P3.</value>
		[ColumnAttributes("p3_type", false, typeof(int), "int")]
		[XmlIgnore]
		public int P3Type
		{
			// Same rules as P1Type: 0 until set, and serialized only after assignment.
			get { return __P3Type; }
			set
			{
				__P3TypeSpecified = true;
				__P3Type = value;
			}
		}

		/// <summary>
		/// Gets or sets the P3 internal value.
		/// </summary>
		/// <value>The P3 internal value.</value>
		[ColumnAttributes("p3_value", false, typeof(string), "string")]
		[XmlIgnore]
		public string P3Value
		{
			get { return __P3Value; }
			set
			{
				__P3ValueSpecified = true;
				__P3Value = value;
			}
		}

		/// <summary>
		/// Gets or sets the P3 external value (visible value).
		/// </summary>
		/// <value>The P3 external value (visible value).</value>
		[ColumnAttributes("p3_version", false, typeof(string), "string")]
		[XmlIgnore]
		public string P3Version
		{
			get { return __P3Version; }
			set
			{
				__P3VersionSpecified = true;
				__P3Version = value;
			}
		}

		/// <summary>
		/// Gets or sets the type of the P4.
		/// </summary>
		/// <value>The type of the P4.</value>
		[ColumnAttributes("p4_type", false, typeof(int), "int")]
		[XmlIgnore]
		public int P4Type
		{
			// Same rules as P1Type: 0 until set, and serialized only after assignment.
			get { return __P4Type; }
			set
			{
				__P4TypeSpecified = true;
				__P4Type = value;
			}
		}

		/// <summary>
		/// Gets or sets the P4 internal value.
		/// </summary>
		/// <value>The P4 internal value.</value>
		[ColumnAttributes("p4_value", false, typeof(string), "string")]
		[XmlIgnore]
		public string P4Value
		{
			get { return __P4Value; }
			set
			{
				__P4ValueSpecified = true;
				__P4Value = value;
			}
		}

		/// <summary>
		/// Gets or sets the P4 external value (visible value).
		/// </summary>
		/// <value>The P4 external value (visible value).</value>
		[ColumnAttributes("p4_version", false, typeof(string), "string")]
		[XmlIgnore]
		public string P4Version
		{
			get { return __P4Version; }
			set
			{
				__P4VersionSpecified = true;
				__P4Version = value;
			}
		}

		/// <summary>
		/// Gets or sets the type of the P5.
		/// </summary>
		/// <value>The type of the P5.</value>
		[ColumnAttributes("p5_type", false, typeof(int), "int")]
		[XmlIgnore]
		public int P5Type
		{
			// Same rules as P1Type: 0 until set, and serialized only after assignment.
			get { return __P5Type; }
			set
			{
				__P5TypeSpecified = true;
				__P5Type = value;
			}
		}

		/// <summary>
		/// Gets or sets the P5 internal value.
		/// </summary>
		/// <value>The P5 internal value.</value>
		[ColumnAttributes("p5_value", false, typeof(string), "string")]
		[XmlIgnore]
		public string P5Value
		{
			get { return __P5Value; }
			set
			{
				__P5ValueSpecified = true;
				__P5Value = value;
			}
		}

		/// <summary>
		/// Gets or sets the P5 external value (visible value).
		/// </summary>
		/// <value>The P5 external value (visible value).</value>
		[ColumnAttributes("p5_version", false, typeof(string), "string")]
		[XmlIgnore]
		public string P5Version
		{
			get { return __P5Version; }
			set
			{
				__P5VersionSpecified = true;
				__P5Version = value;
			}
		}

		#endregion Properties
	}
}
