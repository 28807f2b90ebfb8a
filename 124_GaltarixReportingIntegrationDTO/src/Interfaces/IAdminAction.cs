using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
	/// <summary>
	/// Defines base interface common to all Admin Action objects.
	/// </summary>
	public interface IAdminAction : IColumnInfo
	{

		/// <summary>
		/// Gets or sets the admin action key.
		/// </summary>
		/// <value>The admin action key.</value>
		int AdminActionKey { get; set; }

		/// <summary>
		/// Gets or sets the admin action id.
		/// </summary>
		/// <value>The admin action id.</value>
		string AdminActionId { get; set; }

		/// <summary>
		/// Gets or sets the etl job key.
		/// </summary>
		/// <value>The etl job key.</value>
		int EtlJobKey { get; set; }

		/// <summary>
		/// Gets or sets the action id (the currently performed action).
		/// </summary>
		/// <value>The action id.</value>
		int ActionId { get; set; }

		/// <summary>
		/// Gets or sets the action type id (the currently performed action).
		/// </summary>
		/// <value>The action type id.</value>
		int ActionTypeId { get; set; }

		/// <summary>
		/// Gets or sets the action mod name.
		/// </summary>
		/// <value>The action mod name.</value>
		string ActionModName { get; set; }

		/// <summary>
		/// Gets or sets the action mod id.
		/// </summary>
		/// <value>The action mod id.</value>
		string ActionModId { get; set; }

		/// <summary>
		/// Gets or sets the action user.
		/// </summary>
		/// <value>The action user.</value>
		string ActionUser { get; set; }

		/// <summary>
		/// Gets or sets the action user fullname.
		/// </summary>
		/// <value>The action user fullname.</value>
		string ActionUserFullname { get; set; }

		/// <summary>
		/// Gets or sets the action user type.
		/// </summary>
		/// <value>The action user type.</value>
		int ActionUserType { get; set; }

		/// <summary>
		/// Gets or sets the action station id.
		/// </summary>
		/// <value>The action station id.</value>
		string ActionStationId { get; set; }

		/// <summary>
		/// Gets or sets the action machine name.
		/// </summary>
		/// <value>The action machine name.</value>
		string ActionMachineName { get; set; }

		/// <summary>
		/// Gets or sets the action product id.
		/// </summary>
		/// <value>The action product id.</value>
		int ActionProductId { get; set; }

		/// <summary>
		/// Gets or sets the action site id.
		/// </summary>
		/// <value>The action site id.</value>
		int ActionSiteId { get; set; }

		/// <summary>
		/// Gets or sets the action site name.
		/// </summary>
		/// <value>The action site name.</value>
		string ActionSiteName { get; set; }

		/// <summary>
		/// Gets or sets the action datetime.
		/// </summary>
		/// <value>The action datetime.</value>
		DateTime ActionDatetime { get; set; }

		/// <summary>
		/// Gets or sets the context id (the common call flow).
		/// </summary>
		/// <value>The context id.</value>
		int ContextId { get; set; }

		/// <summary>
		/// Gets or sets the sequence number.
		/// </summary>
		/// <value>The sequence number.</value>
		int SequenceNum { get; set; }

		/// <summary>
		/// Gets or sets the type of the P1.
		/// </summary>
		/// <value>The type of the P1.</value>
		int P1Type { get; set; }

		/// <summary>
		/// Gets or sets the P1 internal value.
		/// </summary>
		/// <value>The P1 internal value.</value>
		string P1Value { get; set; }

		/// <summary>
		/// Gets or sets the P1 external value (visible value).
		/// </summary>
		/// <value>The P1 external value (visible value).</value>
		string P1Version { get; set; }

		/// <summary>
		/// Gets or sets the type of the P2.
		/// </summary>
		/// <value>The type of the P2.</value>
		int P2Type { get; set; }

		/// <summary>
		/// Gets or sets the P2 internal value.
		/// </summary>
		/// <value>The P2 internal value.</value>
		string P2Value { get; set; }

		/// <summary>
		/// Gets or sets the P2 external value (visible value).
		/// </summary>
		/// <value>The P2 external value (visible value).</value>
		string P2Version { get; set; }

		/// <summary>
		/// Gets or sets the type of the P3.
		/// </summary>
		/// <value>The type of the P3.</value>
		int P3Type { get; set; }

		/// <summary>
		/// Gets or sets the P3 internal value.
		/// </summary>
		/// <value>The P3 internal value.</value>
		string P3Value { get; set; }

		/// <summary>
		/// Gets or sets the P3 external value (visible value).
		/// </summary>
		/// <value>The P3 external value (visible value).</value>
		string P3Version { get; set; }

		/// <summary>
		/// Gets or sets the type of the P4.
		/// </summary>
		/// <value>The type of the P4.</value>
		int P4Type { get; set; }

		/// <summary>
		/// Gets or sets the P4 internal value.
		/// </summary>
		/// <value>The P4 internal value.</value>
		string P4Value { get; set; }

		/// <summary>
		/// Gets or sets the P4 external value (visible value).
		/// </summary>
		/// <value>The P4 external value (visible value).</value>
		string P4Version { get; set; }

		/// <summary>
		/// Gets or sets the type of the P5.
		/// </summary>
		/// <value>The type of the P5.</value>
		int P5Type { get; set; }

		/// <summary>
		/// Gets or sets the P5 internal value.
		/// </summary>
		/// <value>The P5 internal value.</value>
		string P5Value { get; set; }

		/// <summary>
		/// Gets or sets the P5 external value (visible value).
		/// </summary>
		/// <value>The P5 external value (visible value).</value>
		string P5Version { get; set; }
	}
}
