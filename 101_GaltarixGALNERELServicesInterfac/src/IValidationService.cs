using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Web;
using Galtarix.GALNEREL.DataLayer;
using Galtarix.GALNEREL.DataLayer.Validation;

namespace Galtarix.GALNEREL.Services.Interface
{
	/// <summary>
	/// Service to be used by the client to request validation logic.
	/// </summary>
	[ServiceContract(Namespace = "http://galnerel.galtarix.com/services/validationservice")]
	public interface IValidationService : IBaseModuleService
	{
		/// <summary>
		/// Inserts a table row.
		/// </summary>
		/// <param name="docId">Id of document.</param>
		/// <param name="changedFields">List of fields that were changed.</param>
		/// <param name="tableFieldName">Name of the table field.</param>
		/// <param name="rowIndex">Row index.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer InsertTableRow(
			string docId,
			List<FieldDataBase> changedFields,
			string tableFieldName, int rowIndex);

		/// <summary>
		/// Deletes row(s) from a table.
		/// </summary>
		/// <param name="docId">Id of document.</param>
		/// <param name="changedFields">List of fields that were changed.</param>
		/// <param name="tableFieldName">Name of table field.</param>
		/// <param name="rows">List of indexes of the rows that are to be deleted.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer DeleteTableRow(
			string docId,
			List<FieldDataBase> changedFields,
			string tableFieldName,
			List<int> rows);

		/// <summary>
		/// Interpolates table rows.
		/// </summary>
		/// <param name="docId">Id of document.</param>
		/// <param name="changedFields">List of fields that were changed.</param>
		/// <param name="tableFieldName">Name of table field.</param>
		/// <param name="selectedIndex">Selected index.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer InterpolateTableRows(
			string docId,
			List<FieldDataBase> changedFields,
			string tableFieldName,
			int selectedIndex);

		/// <summary>
		/// Gets items for a combo box field by executing the combo value script.
		/// </summary>
		/// <param name="docId">Id of document.</param>
		/// <param name="changedFields">List of changed fields.</param>
		/// <param name="comboFieldName">Name of combo box field.</param>
		/// <param name="isFolder">Indicates whether folder or document-level field.</param>
		/// <param name="rowIndex">Row index of table field combo box.</param>
		/// <param name="colIndex">Column index of table field combo box.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer GetComboItemsFromScript(
			string docId,
			List<FieldDataBase> changedFields,
			string comboFieldName,
			bool isFolder,
			int rowIndex,
			int colIndex);
		
		/// <summary>
		/// Changes document class and validates.
		/// </summary>
		/// <param name="docId">Id of the document.</param>
		/// <param name="newClassName">Name of the class to change to.</param>
		/// <param name="changedFields">List of fields that were changd.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer ChangeDocClassAndValidate(string docId, string newClassName, List<FieldDataBase> changedFields);
		
		/// <summary>
		/// Validates the fields.
		/// </summary>
		/// <param name="docId">Id of document.</param>
		/// <param name="changedFields">List of changed fields.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer Validate(string docId, List<FieldDataBase> changedFields);

		/// <summary>
		/// Executes a script when a custom button of a field is clicked.
		/// </summary>
		/// <param name="docId">Id of document.</param>
		/// <param name="changedFields">List of fields that were changed.</param>
		/// <param name="buttonName">Name of the button that is clicked</param>
		/// <param name="isFolder">Determines whether folder or doc field.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer HandleCustomButtonClick(
			string docId,
			List<FieldDataBase> changedFields,
			string buttonName,
			bool isFolder);

		/// <summary>
		/// Confirms a field and performs validation.
		/// </summary>
		/// <param name="docId">Id of the document, containing the validated field.</param>
		/// <param name="changedFields">List of changed fields.</param>
		/// <param name="fieldNameToConfirm">Name of the field we would like to confirm.</param>
		/// <param name="isFolder">Boolean determining whether the field is folder or document field.</param>
		/// <param name="forceToValid">Determines whether the field should be forcibly validated.</param>
		/// <param name="tableRow">Table field row (if applicable, otherwise -1)</param>
		/// <param name="tableColumn">Table field column (if applicable, otherwise -1)</param>
		/// <returns>Validatio results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer ConfirmFieldAndValidate(
			string docId,
			List<FieldDataBase> changedFields,
			string fieldNameToConfirm,
			bool isFolder,
			bool forceToValid,
			int tableRow,
			int tableColumn);

		/// <summary>
		/// Gets the DbLookup search results (immediate search).
		/// </summary>
		/// <param name="docId">Id of the document.</param>
		/// <param name="dbButtonName">Name of the DbLookup button whose immediate search
		/// results are to be queried.</param>
		/// <returns>Immediete search results.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		DbLookupDataSet<DynamicJSObject> GetDbLookupImmediateSearchResult(string docId, string dbButtonName);
		
		/// <summary>
		/// Gets the DbLookup search results.
		/// </summary>
		/// <param name="docId">Id of document.</param>
		/// <param name="dbButtonName">The name of the DbLookup button whose query is to be executed.</param>
		/// <param name="queryItems">A list of query items used to resolve placeholders in the filter query.</param>
		/// <param name="queryRequest">The current query to be invoked via AJAX.</param>
		/// <returns>DbLookup search results.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		DbLookupDataSet<DynamicJSObject> GetDbLookupSearchResult(string docId, string dbButtonName, List<DbLookupQueryItem> queryItems, string queryRequest);
		
		/// <summary>
		/// Populates the DbLookup search results by executing the population script.
		/// </summary>
		/// <param name="docId">Id of the document.</param>
		/// <param name="changedFields">List of fields that were changed.</param>
		/// <param name="dbButtonName">The Name of the DbLookup button to invoke the response script of.</param>
		/// <param name="indexes">A list of selected result indexes.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		ValidationResultsContainer PopulateDbLookupSearchResult(
			string docId,
			List<FieldDataBase> changedFields,
			string dbButtonName,
			List<int> indexes);

		/// <summary>
		/// Gets the column definitions of a button in case of DbLookup button.
		/// </summary>
		/// <param name="docId">Id of document</param>
		/// <param name="dbButtonName">The Name of the DbLookup button to invoke the response script of.</param>
		/// <returns>Validation results container.</returns>
		[OperationContract]
		[WebInvoke(
			BodyStyle = WebMessageBodyStyle.WrappedRequest,
			RequestFormat = WebMessageFormat.Json,
			ResponseFormat = WebMessageFormat.Json)]
		List<DbLookupColumnDef> GetDbLookupButtonColumnDefinitions(string docId, string dbButtonName);
	}
}
