/*
 * Publishes a new classification online learning generation when learning is enabled and the
 * generation folder under the online learning path does not exist yet. It loads the project's
 * classification training document set and creates that folder. It then archives the content
 * training texts into its ClassificationTraining subfolder, copies the project's classifier files
 * into it, and writes a new minimum collected document counter. It returns true only when all of
 * these steps ran.
 */
using System.IO;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Content;
using Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning.Layout;
using Galtarix.Transformation;
using Galtarix.Transformation.DocumentSetExtensions;
using Galtarix.Transformation.Interfaces;
using Galtarix.Transformation.Training;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    internal static class ClassificationOnlineLearningPublisher
    {
        public static bool Publish(ICscProject project)
        {
            if (!project.ClassificationOnlineLearning.Enabled)
            {
                return false;
            }

            var projDocSetPath = project.DocSetPathClassificationTraining;
            var projectPath = Path.GetDirectoryName(project.FileName);
            var projDocSetFullPath = projDocSetPath.GetDocumentSetPath(projectPath);

            var onlineLearningPath = Path.Combine(project.OLPath, project.ClassificationOnlineLearning.GenerationPath);
            // An existing generation folder is never overwritten, so publishing the same
            // generation twice returns false the second time.
            if (Directory.Exists(onlineLearningPath))
            {
                return false;
            }

            using (IDocumentSet docSet = new DocumentSet())
            {
                // The set is loaded before the folder is created, so if loading throws, no
                // generation folder exists and a later call can try again.
                docSet.Load(projDocSetFullPath, eDocumentSetType.RunTime);

                Directory.CreateDirectory(onlineLearningPath);

                var destPath = Path.Combine(onlineLearningPath, "ClassificationTraining");
                var prjClassifierMap = project.CreateClassnameClassIdMapping();
                var trainingDocuments = TrainingDocumentCollector.GetTrainingDocuments(docSet);
                var typeTrainingTextFilenames = ContentClassifierTrainingDocumentCollector.GetTextFilenames(trainingDocuments, project.ContentTrainingType);
                // The archive goes to the generation folder's ClassificationTraining subfolder,
                // the same layout that GetCurrentGenerationCTSClassPath builds relative to the
                // online learning path.
                ContentClassificationTrainingSetArchiver.Execute(typeTrainingTextFilenames, docSet.BaseDir, prjClassifierMap, destPath);

                ClassifierCopier.Copy(project, onlineLearningPath);

                var minimumCounter = new MinimumCollectedDocumentCounter();
                // The counter is saved at the filename the content learner reports for this
                // project, so the new generation gets a freshly created counter.
                minimumCounter.Save(ContentClassificationOnlineLearningExecutionContext.GetCounterFilename(project));

                return true;
            }
        }
    }
}
