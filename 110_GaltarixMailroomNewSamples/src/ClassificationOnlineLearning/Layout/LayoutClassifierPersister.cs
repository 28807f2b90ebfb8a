/*
 * Writes the project's top-level layout classifier into the online-learning generation folder
 * under the classifier's own file name. The outcome is reported through a static log event that
 * callers attach to around each call.
 */
using System;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using static Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.ClassificationOnlineLearning;
using Galtarix.Transformation.Shared;
using System.Reflection;
using Galtarix.Mailroom.Logger;
using System.IO;
using Galtarix.Cascade.Extensions;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout
{
    using MailroomLogger = Galtarix.Mailroom.Logger;

    static class LayoutClassifierPersister
    {
        public delegate void LogHandler(MailroomLogger.LogLevels logType, string functionName, string message);

        public static event LogHandler LogEvent;

        /// <summary>
        /// Save top level layout classifier
        /// </summary>
        /// <param name="project"></param>
        /// <returns>false if the classifier was not saved</returns>
        public static bool Save(ICscProject project)
        {
            var topLevelLayoutClassifier = project.GetTopLevelLayoutClassifier();
            // A missing classifier returns false without any log message.
            if (topLevelLayoutClassifier == null)
            {
                return false;
            }

            // Only the file name part is kept, so a classifier file named layout.cls in any folder
            // is saved as layout.cls under GenerationPath.
            string generationFileName = Path.GetFileName(topLevelLayoutClassifier.ClassifierFilename);

            // An empty name, for example when the classifier filename ends in a directory
            // separator, is logged at INFO and reported as not saved.
            if (String.IsNullOrEmpty(generationFileName))
            {
                RaiseLogEvent(MailroomLogger.LogLevels.INFO, MethodBase.GetCurrentMethod().Name, LayoutClassificationOnlineLearning_lng.LogLayoutClassifierNotSaved);
                return false;
            }

            string generationPath = Path.Combine(project.ClassificationOnlineLearning.GenerationPath, generationFileName);

            topLevelLayoutClassifier.Save(generationPath);

            RaiseLogEvent(MailroomLogger.LogLevels.INFO, MethodBase.GetCurrentMethod().Name, LayoutClassificationOnlineLearning_lng.LogLayoutClassifiersSaved);

            return true;
        }

        private static void RaiseLogEvent(MailroomLogger.LogLevels logType, string functionName, string message)
        {
            // The event is copied to a local first, so a handler removed on another thread between
            // the check and the call cannot cause a null invocation.
            var localEvent = LogEvent;
            if (localEvent != null)
            {
                localEvent(logType, functionName, message);
            }
        }
    }
}
