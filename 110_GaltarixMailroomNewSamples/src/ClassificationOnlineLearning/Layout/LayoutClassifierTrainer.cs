/*
 * Incrementally trains the top-level layout classifier from the documents collected in a batch,
 * using one training set per document. It logs through a static event that the caller attaches to
 * while training runs.
 */
using Galtarix.Cascade.Project;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout
{
    using MailroomLogger = Galtarix.Mailroom.Logger;

    static class LayoutClassifierTrainer
    {
        public static void Train(ICscProject project, IEnumerable<LayoutTrainingInformation> layoutTrainingInformation)
        {
            // Documents are fed in ascending ClassId order; OrderBy is stable, so documents of the
            // same class keep their collection order.
            foreach (var trainingSetInformation in layoutTrainingInformation.OrderBy(info => info.ClassId))
            {
                var trainingSet = CreateTrainingSet(trainingSetInformation);
                project.ClassificationOnlineLearning.IncrementalTrainTopLevelLayoutClassifier(trainingSet);
                // Each set is released after its training call, so only one set is alive per loop
                // pass.
                Marshal.ReleaseComObject(trainingSet);
            }

            // Logged once after the loop, even when the list is empty. An exception from creation
            // or training skips this message and propagates.
            RaiseLogEvent(MailroomLogger.LogLevels.INFO, MethodBase.GetCurrentMethod().Name, LayoutClassificationOnlineLearning_lng.LogLayoutClassifierTrained);
        }

        private static CscTrainingSet CreateTrainingSet(LayoutTrainingInformation layoutTrainingInformation)
        {
            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "Layout: TrainingSetCreator.Create", "Before");
            var trainingSet = TrainingSetCreator.Create(layoutTrainingInformation);
            RaiseLogEvent(MailroomLogger.LogLevels.DEBUG, "Layout: TrainingSetCreator.Create", "After");
            return trainingSet;
        }

        public delegate void LogHandler(MailroomLogger.LogLevels logType, string functionName, string message);

        public static event LogHandler LogEvent;

        private static void RaiseLogEvent(MailroomLogger.LogLevels logType, string functionName, string message)
        {
            var localEvent = LogEvent;
            if (localEvent != null)
            {
                localEvent(logType, functionName, message);
            }
        }
    }
}
