/*
 * Trains the project's content classifiers and announces it through a static log event. Reading
 * trainingSet.Value builds the shared set on its first use, so that cost falls in this call if
 * nothing read it before; the log message goes out only after training returns.
 */
using System;
using System.Reflection;
using Galtarix.Cascade.Project;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content
{
    static class ContentClassifierTrainer
    {
        /// <summary>
        /// Train the content classifiers on the shared training set; failures reach the caller as exceptions.
        /// </summary>
        public static bool Train(ICscProject project, Lazy<CscTrainingSet> trainingSet)
        {
            project.TrainContentClassifiers(trainingSet.Value);

            RaiseLogEvent(LogLevels.INFO, MethodBase.GetCurrentMethod().Name, ContentClassificationOnlineLearning_lng.LogContentTrained);
            return true;
        }

        public delegate void LogHandler(LogLevels logType, string functionName, string message);

        public static event LogHandler LogEvent;

        private static void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            // The null-conditional call makes raising a no-op when no handler is attached.
            LogEvent?.Invoke(logType, functionName, message);
        }
    }
}
