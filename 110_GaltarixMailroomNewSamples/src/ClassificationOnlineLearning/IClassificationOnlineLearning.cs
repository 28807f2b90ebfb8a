using System;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.NewSamples;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    /// <summary>
    /// A classifier's online learning over a batch: set up with the project, each document offered, trained and
    /// saved at the end of the batch.
    /// </summary>
    public interface IClassificationOnlineLearning
    {
        event Action<LogLevels, string, string> LogEvent;

        event Action SaveXFolderEvent;

        void InitBatch(CscProject project);

        ProcessResult ProcessDoc(CscXDocInfo xDocInfo);

        bool DeinitBatch(bool forceContentClassifierTraining);

        void ReleaseLocks();
    }
}
