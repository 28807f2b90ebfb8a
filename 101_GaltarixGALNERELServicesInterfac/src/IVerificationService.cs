using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Web;
using Galtarix.GALNEREL.DataLayer;
using Galtarix.GALNEREL.DataLayer.Verification;

namespace Galtarix.GALNEREL.Services.Interface
{
	/// <summary>
	/// Contract that lets the client verify fields, kept apart from validation under its own
	/// namespace. Because requests are wrapped, parameter names become JSON property names, so
	/// renaming them breaks clients.
	/// </summary>
	[ServiceContract(Namespace = "http://galnerel.galtarix.com/services/verificationservice")]
	public interface IVerificationService: IBaseModuleService
	{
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
		VerificationResultsContainer VerifyFields(string docId, List<FieldDataBase> changedFields);
	}
}
