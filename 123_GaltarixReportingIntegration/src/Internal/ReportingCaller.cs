/*
 * Passes data to Reporting.SendData unchanged, with no batch id stamping and no call counting.
 */
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
    class ReportingCaller : IReportingCaller
    {
		public void SendData(string actionName, IBatchActionData dataObject, string appId, string tenantCode, string environmentName)
		{
			Reporting.SendData(actionName, dataObject, appId, tenantCode, environmentName);
        }
    }
}
