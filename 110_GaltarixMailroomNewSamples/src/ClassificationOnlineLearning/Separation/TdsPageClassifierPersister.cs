/*
 * Saves every TDS page classifier of the project into the online-learning generation folder
 * through ContentClassifierPersister.SaveClassifier, stopping at the first failure. The COM
 * wrappers for each classifier and for the collection are released on each normal return path.
 * Results are logged through a static event.
 */
using System.Reflection;
using System.Runtime.InteropServices;
using Galtarix.Cascade.Project;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Separation
{
    using MailroomLogger = Galtarix.Mailroom.Logger;
    using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content;

    static class TdsPageClassifierPersister
    {
        public delegate void LogHandler(MailroomLogger.LogLevels logType, string functionName, string message);

        public static event LogHandler LogEvent;

        /// <summary>
        /// Save TdsPage classifiers
        /// </summary>
        /// <param name="project"></param>
        /// <returns>false if some classifier was not saved</returns>
        public static bool Save(ICscProject project)
        {
            var allTdsPageClassifiers = project.TDSPageClassifiers;
            // With no classifiers the loop is skipped, yet the success message is still logged and
            // true is returned.
            if (allTdsPageClassifiers.Count > 0)
            {
                var generationDirectoryPath = project.ClassificationOnlineLearning.GenerationPath;
                // Indices run from 1 to Count; with three classifiers, ItemByIndex gets 1, 2 and
                // 3.
                for (int i = 1; i <= allTdsPageClassifiers.Count; i++)
                {
                    var tdsPageClassifier = allTdsPageClassifiers.ItemByIndex(i);

                    // A null entry is skipped without counting as a failure.
                    if (tdsPageClassifier != null)
                    {
                        // Each classifier goes to the same generation directory; a false result
                        // logs an error naming the classifier.
                        if (!ContentClassifierPersister.SaveClassifier(tdsPageClassifier, generationDirectoryPath))
                        {
                            var errorMessage = string.Format(SeparationOnlineLearning_lng.LogTdsPageClassifierNotSaved, tdsPageClassifier.Name);
                            RaiseLogEvent(MailroomLogger.LogLevels.ERROR, MethodBase.GetCurrentMethod().Name, errorMessage);
                            // On the first failed save the method returns at once, so the
                            // remaining classifiers are not saved.
                            Marshal.ReleaseComObject(tdsPageClassifier);
                            Marshal.ReleaseComObject(allTdsPageClassifiers);
                            return false;
                        }

                        Marshal.ReleaseComObject(tdsPageClassifier);
                    }
                }
            }
            Marshal.ReleaseComObject(allTdsPageClassifiers);
            RaiseLogEvent(MailroomLogger.LogLevels.INFO, MethodBase.GetCurrentMethod().Name, SeparationOnlineLearning_lng.LogTdsPageClassifiersSaved);
            return true;
        }

        private static void RaiseLogEvent(MailroomLogger.LogLevels logType, string functionName, string message)
        {
            // The local copy means a handler removed between the null check and the call cannot
            // cause a null invocation.
            var localEvent = LogEvent;
            if (localEvent != null)
            {
                localEvent(logType, functionName, message);
            }
        }
    }
}
