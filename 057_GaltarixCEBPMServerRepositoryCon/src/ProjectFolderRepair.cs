/*
 * Brings a project folder's class data in line with the classes held in a binary project file. The
 * interface method forwards to the static UpdateClasses, which builds a class diff from the folder
 * and compares it with the classes the project manager reads from the file. When differences
 * exist, it passes that diff to an updater for each training set and for the samples folder, then
 * deletes the diff.
 */
using System.Collections.Generic;
using System.IO;
using Galtarix.CEBPM.Server.Repository.ProjectManager;
using Galtarix.CEBPM.Server.Repository.ProjectManager.ProjectStructure;
using Galtarix.TransConf.Repository.Interface;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
    public class ProjectFolderRepair : IProjectFolderRepair
    {
        /// <summary>
        /// Callers that reach this type through IProjectFolderRepair land here, while direct
        /// callers can use the static method without an instance.
        /// </summary>
        void IProjectFolderRepair.UpdateClasses(string basePath, byte[] projectFile, ProjectType projectType, Galtarix.TransConf.Repository.Interface.IDocSetFuncs docSetCallbacks)
        {
            UpdateClasses(basePath, projectFile, projectType, docSetCallbacks);
        }

    #region Static methods

        /// <summary>
        /// Updates the classes of the given project folder with the project.
        /// </summary>
        /// <param name="basePath">the project folder</param>
        /// <param name="projectFile">the binary project file or null if nothing should be updated</param>
        /// <param name="projectType">the project type</param>
        /// <param name="docSetCallbacks">the callbacks to convert the doc sets</param>
        public static void UpdateClasses(string basePath, byte[] projectFile, ProjectType projectType, IDocSetFuncs docSetCallbacks)
        {
            // A null result means the path is not a project folder, and it is checked before the
            // project file, so either early return leaves the folder untouched.
            ClassDiffer classDiffer = ClassDiffer.FromDirectory(basePath);
            if (classDiffer == null)
            {
                return; // Not a project directory, nothing to do
            }

            if (projectFile == null)
            {
                return; // No project given, nothing should be updated
            }
            var projectManager = KttProjectManager.CreateFromFpr(projectFile, null);

            // CreateDiffs returns the number of differences, so zero skips every updater and the
            // later Delete call.
            if (classDiffer.CreateDiffs(projectManager.GetClasses()) == 0)
            {
                return; // No changes required
            }

            List<IClassUpdater> updaters = new List<IClassUpdater>();

            // Without callbacks the training sets are skipped entirely and only Samples can be
            // updated, as happens for a download without training sets.
            if (docSetCallbacks != null)
            {
                string projecTrainingSetDir = Path.Combine(basePath, "ClassificationTraining");
                string projectOaTrainingSetDir = Path.Combine(basePath, "ExtractionTraining");
                string projectTableTrainingSetDir = Path.Combine(basePath, "TableTraining");

                TrainingSetPaths trainingSetPaths = projectManager.GetTrainingSetPaths();
                // The default folder names apply unless the project file records paths; for each
                // path, the relative path under basePath wins when that folder exists, otherwise
                // the absolute path is used.
                if (trainingSetPaths.HasTrainingSetPaths)
                {
                    projecTrainingSetDir = Path.Combine(basePath, trainingSetPaths.RelativeClassificationTrainingSetPath);
                    projecTrainingSetDir = Directory.Exists(projecTrainingSetDir) ? projecTrainingSetDir : trainingSetPaths.AbsoluteClassificationTrainingSetPath;

                    projectOaTrainingSetDir = Path.Combine(basePath, trainingSetPaths.RelativeExtractionTrainingSetPath);
                    projectOaTrainingSetDir = Directory.Exists(projectOaTrainingSetDir) ? projectOaTrainingSetDir : trainingSetPaths.AbsoluteExtractionTrainingSetPath;

                    projectTableTrainingSetDir = Path.Combine(basePath, trainingSetPaths.RelativeTableTrainingSetPath);
                    projectTableTrainingSetDir = Directory.Exists(projectTableTrainingSetDir) ? projectTableTrainingSetDir : trainingSetPaths.AbsoluteTableTrainingSetPath;
                }

                // A training set counts only if its folder holds DocStorage.ds, so a
                // Classification project gets at most this set and an Extraction project at most
                // the extraction and table sets.
                if ((projectType != ProjectType.Extraction) && (Directory.Exists(projecTrainingSetDir) && File.Exists(Path.Combine(projecTrainingSetDir, "DocStorage.ds"))))
                {
                    updaters.Add(new TrainingSet(projecTrainingSetDir, docSetCallbacks));
                }
                if (projectType != ProjectType.Classification)
                {
                    if (Directory.Exists(projectOaTrainingSetDir) && File.Exists(Path.Combine(projectOaTrainingSetDir, "DocStorage.ds")))
                    {
                        updaters.Add(new TrainingSet(projectOaTrainingSetDir, docSetCallbacks));
                    }
                    if (Directory.Exists(projectTableTrainingSetDir) && File.Exists(Path.Combine(projectTableTrainingSetDir, "DocStorage.ds")))
                    {
                        updaters.Add(new TrainingSet(projectTableTrainingSetDir, docSetCallbacks));
                    }
                }
            }

            var sampleDocumentSetDir = Path.Combine(basePath, "Samples");
            if (Directory.Exists(sampleDocumentSetDir))
            {
                updaters.Add(new Samples(sampleDocumentSetDir));
            }
            
            // Updaters run in the order added: classification, extraction, table, then samples.
            foreach (IClassUpdater updater in updaters)
            {
                updater.Perform(classDiffer);
            }

            // If an updater throws, the exception propagates and this Delete is not reached.
            classDiffer.Delete();
        }

    #endregion // Static methods
    }
}
