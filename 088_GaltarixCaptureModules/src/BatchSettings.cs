/*
 * Holds the batch options a module reads, filled in two steps: the constructor fixes
 * JustRunOneBatch, and Update, given a non-null BatchSettingsBase, copies the rest, which stay
 * false or 0 until it runs.
 */
namespace Galtarix.Capture.Modules
{
    using Galtarix.Mailroom.ClientLogic;

    public class BatchSettings
    {
        public bool KeepBatchOpen { get; private set; }
        public bool ConfirmBatchClosing { get; private set; }
        public bool PollToOpenBatch { get; private set; }
        public int PollInterval { get; private set; }

        public bool AutomaticOpenNext { get; private set; }

        public bool JustRunOneBatch { get; private set; }

        public BatchSettings(bool justRunOneBatch)
        {
            JustRunOneBatch = justRunOneBatch;
        }

        public void Update(BatchSettingsBase batchSettings)
        {
            // The stored flag is the inverse of the source setting: AutomaticallyCloseBatch true
            // gives KeepBatchOpen false.
            KeepBatchOpen = !batchSettings.AutomaticallyCloseBatch;
            ConfirmBatchClosing = batchSettings.ConfirmBatchClosing;
            PollToOpenBatch = batchSettings.PollToOpenBatch;
            PollInterval = batchSettings.PollIntervall;
            AutomaticOpenNext = batchSettings.OpenNextBatchAutomatically;
        }
    }
}
