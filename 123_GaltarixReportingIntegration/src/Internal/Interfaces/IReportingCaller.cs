/*
 * Sends one batch action's data object under an action name, tagged with the app id, tenant code
 * and environment name.
 */
using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration.Internal.Interfaces
{
	internal interface IReportingCaller
	{
		void SendData(string actionName, IBatchActionData dataObject, string appId, string tenantCode, string environmentName);
	}
}
