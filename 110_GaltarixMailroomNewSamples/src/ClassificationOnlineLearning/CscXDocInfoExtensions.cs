/*
 * Decides whether a document takes part in classification online learning. The IsTrainableFor
 * methods tell whether a document may train content, layout or TDS classifiers. Each applies its
 * class flag where one exists, then a shared check on the project and the document.
 * UseForClassificationOnlineLearning answers a separate question from whether online learning is
 * active, the configuration type, document separation and edits to the document.
 */
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Product;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    internal static class CscXDocInfoExtensions
    {
        public static bool IsTrainableForContentClassifier(this ICscXDocInfo xDocInfo, ICscProject project)
        {
            var cscClass = project.get_ClassByName(xDocInfo.ExtractionClass);
            if (cscClass == null || !cscClass.TrainForContentClassification)
            {
                return false;
            }
            return IsTrainableForClassification(xDocInfo, project);
        }

        public static bool IsTrainableForLayoutClassifier(this ICscXDocInfo xDocInfo, ICscProject project)
        {
            var cscClass = project.get_ClassByName(xDocInfo.ExtractionClass);

            if (cscClass == null || !cscClass.TrainForLayoutClassification)
            {
                return false;
            }
            return IsTrainableForClassification(xDocInfo, project);
        }

        /// <summary>
        /// TDS has no class-level flag, so only the shared check applies.
        /// </summary>
        public static bool IsTrainableForTdsClassifiers(this ICscXDocInfo xDocInfo, ICscProject project)
        {
            return IsTrainableForClassification(xDocInfo, project);
        }

        internal static bool IsTrainableForClassification(this ICscXDocInfo xDocInfo, ICscProject project)
        {
            if (string.IsNullOrEmpty(xDocInfo.ExtractionClass))
            {
                return false;
            }

            var cscClass = project.get_ClassByName(xDocInfo.ExtractionClass);

            if (cscClass == null)
            {
                return false;
            }

            var cscClassificationOnlineLearning = project.ClassificationOnlineLearning;

            // Dynamic classifiers in server must be active, the same test that
            // CheckProjectConditions applies before training.
            if (!cscClassificationOnlineLearning.IsUseDynamicClassifiersInServerActive())
            {
                return false;
            }

            // A newer generation in the online learning path blocks training, the same test
            // DeinitBatch uses to skip training.
            if (cscClassificationOnlineLearning.GetHighestGenerationFromOLPath() > cscClassificationOnlineLearning.Generation)
            {
                return false;
            }

            // Forcing skips only the monitoring test. An empty or unknown class, inactive dynamic
            // classifiers or a newer generation have already returned false.
            if (xDocInfo.ForceClassificationOnlineLearning)
            {
                return true;
            }
            // Otherwise the document qualifies only if its extraction class was changed and the
            // class is monitored.
            return
                xDocInfo.ExtractionClassChanged() && cscClass.MonitorForClassificationOnlineLearning;
        }

        public static bool UseForClassificationOnlineLearning(this ICscXDocInfo oXDocInfo, bool olOptionsSeparation, ICscProject cscProject)
        {
            if (!cscProject.ClassificationOnlineLearning.IsActive())
            {
                return false;
            }

            // In a server configuration, a project with document separation active is never used.
            if (Configuration.GetInstance().GetConfigurationType() == ConfigurationTypes.Server && cscProject.ActivateDocumentSeparation)
            {
                return false;
            }

            if (string.IsNullOrEmpty(oXDocInfo.ExtractionClass))
            {
                return false;
            }

            // Forcing returns true before the class is looked up, so it holds even for a class
            // name the project does not contain.
            if(oXDocInfo.ForceClassificationOnlineLearning)
            {
                return true;
            }

            // An extraction class missing from the project is not used for learning.
            var cscClass = cscProject.get_ClassByName(oXDocInfo.ExtractionClass);

            if (cscClass == null || !cscClass.MonitorClassificationEnabled())
            {
                return false;
            }

            // This branch is reached only outside the server configuration. There, the separation
            // option or an edited page structure is enough, even when the class did not change.
            if (cscProject.ActivateDocumentSeparation)
            {
                if (olOptionsSeparation)
                {
                    return true;
                }
                if (oXDocInfo.PageStructureEdited)
                {
                    return true;
                }
            }
            // Without those, a changed extraction class is required.
            return oXDocInfo.ExtractionClassChanged();
        }
    }
}
