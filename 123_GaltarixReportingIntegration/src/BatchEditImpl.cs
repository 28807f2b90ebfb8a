/*
 * Batch-specific edit implementation. It swaps in a caller tied to the batch action id and exposes
 * that caller's call count as SendsCount.
 */
using System;

namespace Galtarix.Reporting.Integration {
    internal class BatchEditImpl : EditImpl {
        private Internal.ReportingBatchCaller _reportingBatchCaller;

        internal BatchEditImpl(ISessionInfo sessionInfo, IBatchInfo batch, string batchActionId, TimeSpan serverTimeDiff)
            : base(sessionInfo, batch, serverTimeDiff) {
            // Both fields get one instance, so SendsCount reads the caller the base class holds.
            _reportingCaller = _reportingBatchCaller = new Internal.ReportingBatchCaller(batchActionId);
        }

        public int SendsCount {
            get => _reportingBatchCaller.CallCount;
            set => _reportingBatchCaller.CallCount = value;
        }
    }
}
