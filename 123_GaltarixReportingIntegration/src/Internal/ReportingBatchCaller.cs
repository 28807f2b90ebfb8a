/*
 * Stamps its batch action id onto each data object before passing it to Reporting.SendData,
 * overwriting any id the object already had, and counts the calls.
 */
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
    class ReportingBatchCaller : IReportingCaller
    {
		private readonly string _batchActionId;

		internal ReportingBatchCaller(string batchActionId)
		{
			_batchActionId = batchActionId;
		}
		private int _callCount;
		public int CallCount
		{
			get
			{
				return _callCount;
			}
			set
			{
				_callCount = value;
			}
		}

		public void SendData(string actionName, IBatchActionData dataObject, string appId, string tenantCode, string environmentName)
		{
			dataObject.BatchActionId = _batchActionId;
			Reporting.SendData(actionName, dataObject, appId, tenantCode, environmentName);
			// The count goes up only after SendData returns, so a call that throws is not counted.
			_callCount++;
		}

	}
}
