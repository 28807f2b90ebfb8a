/*
 * Trains the project's TDS page classifiers from the shared lazy training set and logs success
 * through a static event.
 */
using System;
using System.Reflection;
using Galtarix.Cascade.Project;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation
{
    static class SeparationTrainer
    {
        /// <summary>
        /// Train TDS classifiers
        /// </summary>
        /// <param name="project"></param>
        /// <param name="trainingSet"></param>
        /// <returns>false in case error</returns>
        public static bool Train(ICscProject project, Lazy<CscTrainingSet> trainingSet)
        {
            // Reading Value creates the training set on first access; later reads return the same
            // instance.
            project.TrainTDSPageClassifiers(trainingSet.Value);

            RaiseLogEvent(LogLevels.INFO, MethodBase.GetCurrentMethod().Name, SeparationOnlineLearning_lng.LogSeparationTrained);

            // Always true; any failure surfaces as an exception from the training call instead,
            // and in that case no success message is logged.
            return true;
        }

        public delegate void LogHandler(LogLevels logType, string functionName, string message);

        public static event LogHandler LogEvent;

        private static void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            if (LogEvent != null)
            {
                LogEvent(logType, functionName, message);
            }
        }
    }
}
