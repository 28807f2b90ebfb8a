/*
 * Progress report for transfer steps that carries the step being performed, a percentage and a
 * writable Cancel flag.
 */
using System;

namespace Galtarix.TransConf.Repository.Interface
{
    public enum CurrentAction
    {
        DownloadTrainingSets,
        DownloadProjectFolder,
        ExtractProjectFolder,
        ExtractTrainingSets,
        CompressProjectFolder,
        CompressTrainingSets,
        UploadProjectFolder,
        UploadTrainingSets,
        ExtractingProjectFolder,
        ExtractingProjectZip,
        ExtractingTrainingSets,
        ExtractingTrainingSetZip
    }

    public class ProgressChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Leaves CurrentAction at its default, DownloadTrainingSets, which is the enum's first
        /// member with value 0.
        /// </summary>
        public ProgressChangedEventArgs(int progress, bool cancel = false)
        {
            ProgressPercentage = progress;
            Cancel = cancel;
        }

        public ProgressChangedEventArgs(CurrentAction currentAction, int progress, bool cancel = false)
        {
            ProgressPercentage = progress;
            Cancel = cancel;
            CurrentAction = currentAction;
        }


        public CurrentAction CurrentAction { get; set; }

        public bool Cancel { get; set; }

        /// <summary>
        /// Stored as given; nothing limits it to the range 0 through 100.
        /// </summary>
        public int ProgressPercentage { get; }
    }
}
