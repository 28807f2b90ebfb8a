using System.IO;
using System.Reflection;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Project;
using Galtarix.Mailroom.Logger;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content
{
    static class ContentClassifierPersister
    {
        public delegate void LogHandler(LogLevels logType, string functionName, string message);

        public static event LogHandler LogEvent;

        /// <summary>
        /// Save the top level and sub tree content classifiers into the generation folder.
        /// </summary>
        /// <returns>false if some classifier was not saved</returns>
        public static bool Save(ICscProject project)
        {
            var generationDirectoryPath = project.ClassificationOnlineLearning.GenerationPath;
            var saved = SaveClassifier(project.GetTopLevelContentClassifier(), generationDirectoryPath);
            for (var index = 0; index < project.SubTreeClassifiers.Count; index++)
            {
                saved &= SaveClassifier(project.SubTreeClassifiers.ItemByIndex(index), generationDirectoryPath);
            }

            RaiseLogEvent(LogLevels.INFO, MethodBase.GetCurrentMethod().Name, saved ? ContentClassificationOnlineLearning_lng.LogContentClassifiersSaved : ContentClassificationOnlineLearning_lng.LogContentClassifierNotSaved);
            return saved;
        }

        /// <summary>
        /// Saves a classifier under its file name in the generation folder; one without a file name is not saved.
        /// </summary>
        public static bool SaveClassifier(ICscView classifier, string generationDirectoryPath)
        {
            if (classifier == null)
            {
                return true;
            }

            var filename = Path.GetFileName(classifier.ClassifierFilename);
            if (string.IsNullOrEmpty(filename))
            {
                return false;
            }

            classifier.Save(Path.Combine(generationDirectoryPath, filename));
            return true;
        }

        private static void RaiseLogEvent(LogLevels logType, string functionName, string message)
        {
            LogEvent?.Invoke(logType, functionName, message);
        }
    }
}
