/*
 * Project-wide helpers: folder validation selected by a result folder's level, a map from class
 * name to class ID, lists of classifier file names, classification and online-learning flags, and
 * bulk clearing or saving of scripts. The bulk script methods handle the project script first,
 * then each class by index, then each folder level. For each class and folder they delegate to the
 * class and folder extensions, and those pass the script to ScriptTools.
 */
using System.Collections.Generic;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
    public static class CscProjectExtensions
    {
        public static void ValidateFolderBottomUp(this ICscProject current, Galtarix.Cascade.XDoc.CscXFolder xFolder)
        {
            // The folder definition is chosen by the result folder's level; when the project has
            // none for that level, nothing is validated.
            var folderDef = current.get_FolderByLevel(xFolder.Level);
            if (folderDef == null)
            {
                return;
            }

            folderDef.ValidateFolderBottomUp(xFolder);
        }

        public static IDictionary<string, int> CreateClassnameClassIdMapping(this ICscProject project)
        {
            var result = new Dictionary<string, int>();
            for (var i = 0; i < project.ClassCount; i++)
            {
                var cscClass = project.get_ClassByIndex(i);
                // Assigning through the indexer means a repeated class name keeps the ID of the
                // last class with that name instead of throwing.
                result[cscClass.Name] = cscClass.ClassID;
            }
            return result;
        }
        
        public static IEnumerable<string> GetContentClassifierFilenames(this ICscProject project)
        {
            var classifierFilenames = new List<string>();
            // The top-level content classifier comes first, followed by each subtree classifier in
            // index order starting at 0.
            AddClassifierFilename(project.GetTopLevelContentClassifier(), classifierFilenames);
            for (var subtreeClassifierIndex = 0; subtreeClassifierIndex < project.SubTreeClassifiers.Count; subtreeClassifierIndex++)
            {
                AddClassifierFilename(project.SubTreeClassifiers.ItemByIndex(subtreeClassifierIndex), classifierFilenames);
            }
            return classifierFilenames;
        }

        public static IEnumerable<string> GetLayoutClassifierFilenames(this ICscProject project)
        {
            var classifierFilenames = new List<string>();
            AddClassifierFilename(project.GetTopLevelLayoutClassifier(), classifierFilenames);
            return classifierFilenames;
        }

        /// <summary>
        /// Null classifiers and empty file names are skipped, so the returned lists hold only
        /// non-empty names and may be empty.
        /// </summary>
        private static void AddClassifierFilename(ICscView classifier, List<string> classifierFilenames)
        {
            if (classifier == null)
            {
                return;
            }
            var filename = classifier.ClassifierFilename;
            if (!string.IsNullOrEmpty(filename))
            {
                classifierFilenames.Add(filename);
            }
        }

        public static bool PerformsContentClassification(this ICscProject project)
        {
            var type = project.ContentClassificationType;
            // Any content classification type other than self-trained counts as performing content
            // classification; the layout check below works the same way.
            return type != CscContentClassificationType.CCL_SelfTrained;
        }

        public static bool PerformsLayoutClassification(this ICscProject project)
        {
            var type = project.LayoutClassificationType;
            return type != CscLayoutClassificatonType.LCL_SelfTrained;
        }

        public static bool IsAutomaticExtractionTrainingEnabled(this ICscProject project)
        {
            // Automatic extraction training needs all three online-learning flags to be set.
            return project.OLEnabled && project.OLSpecificEnabled && project.OLAutomaticTrainingEnabled;
        }

        /// <summary>
        /// Clears the scripts of the project, of all classes and of all folder levels.
        /// </summary>
        public static void ClearAllScripts(this ICscProject current)
        {
            current.ClearScript();

            for (int idx = 0; idx < current.ClassCount; idx++)
            {
                var cscClass = current.get_ClassByIndex(idx);
                cscClass.ClearScript();
            }

            // Folder levels run from 0 up to and including GetMaxFolderLevel.
            for (int level = 0; level <= current.GetMaxFolderLevel(); level++)
            {
                var cscFolderDef = current.get_FolderByLevel(level);
                cscFolderDef.ClearScript();
            }

        }

        /// <summary>
        /// Clears the project script.
        /// </summary>
        public static void ClearScript(this ICscProject current)
        {
            current.ScriptCode = string.Empty;
        }

        public static void SaveAllScripts(this ICscProject current, string path)
        {
            // The project script is saved first, then each class by index from 0, then each folder
            // level from 0 through GetMaxFolderLevel.
            current.SaveScript(path);

            for (int idx = 0; idx < current.ClassCount; idx++)
            {
                var cscClass = current.get_ClassByIndex(idx);
                cscClass.SaveScript(path);
            }

            for (int level = 0; level <= current.GetMaxFolderLevel(); level++)
            {
                var cscFolderDef = current.get_FolderByLevel(level);
                cscFolderDef.SaveScript(path);
            }
        }

        public static void SaveScript(this ICscProject current, string path)
        {
            // The project script is passed to ScriptTools with an empty name and the ProjectClass
            // source type.
            var projectSourceType = eProjectSourceType.ProjectClass;
            ScriptTools.SaveScript(current.ScriptCode, string.Empty, projectSourceType, path, () => current.HasScriptCode);
        }

        /// <summary>
        /// Gets the validation form for the specified class in the specified project.
        /// </summary>
        /// <param name="current">The current project.</param>
        /// <param name="className">The class name.</param>
        /// <returns></returns>
        public static CscValidationForm GetValidationForm(this CscProject current, string className)
        {
            CscClass cscClass = current.get_ClassByName(className);
            if (cscClass == null)
            {
                return null;
            }
            // The script execution instance is reduced by one before being used as the form index,
            // so instance 2 reads form 1; when the class lookup returns null, null is returned
            // instead.
            return cscClass.ValidationForm((int)current.ScriptExecutionInstance - 1);
        }
    }
}
