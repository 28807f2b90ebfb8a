using Galtarix.Cascade.Image;
using Galtarix.Cascade.ImageClassifier;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using ICscXDocInfo = Galtarix.Cascade.XDoc.ICscXDocInfo;
using CscXDocInfo = Galtarix.Cascade.XDoc.CscXDocInfo;
using CscXDocument = Galtarix.Cascade.XDoc.CscXDocument;
using ICscResult = Galtarix.Cascade.XDoc.ICscResult;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Provides extension members for an XDocInfo of XDoc.
    /// </summary>
    public static class CscXDocInfoExtensions
    {
        /// <summary>
        /// Gets a value if this document can be used for the classification online learning or not.
        /// </summary>
        /// <param name="oXDocInfo">current document</param>
        /// <param name="cscProject">current project</param>
        /// <returns>True: use for Online Learning
        /// False: don't use for Online Learning</returns>
        public static bool UseForClassificationOnlineLearning(this ICscXDocInfo oXDocInfo, ICscProject cscProject)
        {
            // The checks run from cheapest to most specific. An empty extraction class always
            // excludes the document, even when learning is forced.
            if (!cscProject.ClassificationOnlineLearning.IsActive())
                return false;

            if (string.IsNullOrEmpty(oXDocInfo.ExtractionClass))
                return false;

            // prodoc has been set to force online learning.
            if (oXDocInfo.ForceClassificationOnlineLearning)
            {
                return true;
            }


            // The class is looked up by name; an unknown class excludes the document.
            CscClass cscClass = cscProject.get_ClassByName(oXDocInfo.ExtractionClass);

            if (cscClass == null || !cscClass.MonitorClassificationEnabled())
                return false;

            // When this line is reached the force flag is already false, so the result depends
            // only on whether the extraction class differs from the original classification class.
            if (!oXDocInfo.CheckUseClassification())
                return false;

            return true;
        }

        /// <summary>
        /// Gets the current doc node.
        /// </summary>
        /// <param name="xDocInfo">The docInfo instance</param>
        /// <param name="cscProject">The CSC project</param>
        /// <returns>The document node</returns>
        public static CscDocNode GetImageDocNode(this CscXDocInfo xDocInfo, ICscProject cscProject)
        {
            // create a CSC docnode
            CscImage image;
            image = new CscImageClass();
            // Only the image of page 0 is loaded into the doc node.
            image.Load(xDocInfo.GetImageFilename(0), 0);

            CscDocNode imageDocNode;
            imageDocNode = new CscDocNodeClass();

            CscRepresentations representations = imageDocNode.Representations;
            CscTiffRepresentation tifFile = new CscTiffRepresentationClass();
            tifFile.Image = (Galtarix.Cascade.Image.ICscImage)image;
            representations.Append((Galtarix.Cascade.Project.CscRepresentation)tifFile);

            CscClass cscClass = cscProject.get_ClassByName(xDocInfo.ExtractionClass);
            // The node's default class comes from the extraction class. An empty or unknown class
            // name leaves the default class unset.
            if (cscClass != null)
                imageDocNode.DefClassID = cscClass.ClassID;
            return imageDocNode;
        }
        /// <summary>
        /// Gets a value if this document can be used for the liveLink classification online learning or not.
        /// </summary>
        /// <param name="oXDocInfo">current document</param>
        /// <returns>True: use for liveLink Online Learning
        /// False: don't use for liveLink Online Learning</returns>
        public static bool CheckUseClassification(this ICscXDocInfo oXDocInfo)
        {
            return oXDocInfo.ExtractionClassChanged() || oXDocInfo.ForceClassificationOnlineLearning;
        }

        /// <summary>
        /// Gets a value indicating whether this instance is [classification extraction class changed].
        /// </summary>
        /// <param name="oXDocInfo">Current document</param>
        /// <returns>true - if it was changed, otherwise false.</returns>
        public static bool ExtractionClassChanged(this ICscXDocInfo oXDocInfo)
        {
            return oXDocInfo.OrgClassificationClass != oXDocInfo.ExtractionClass;
        }

        /// <summary>
        /// Determines whether this instance is suggested class.
        /// </summary>
        /// <param name="xDocInfo">current document.</param>
        /// <param name="cscProject">current project.</param>
        /// <returns>true - if it is suggested class, otherwise false.</returns>
        public static bool IsSuggestedClass(this ICscXDocInfo xDocInfo, ICscProject cscProject)
        {
            // A document that already has an extraction class is never called "suggested". Only
            // the best result at rank 0 is considered.
            if (xDocInfo.ExtractionClass.Length > 0)
                return false;

            ICscResult clsResult = xDocInfo.ClassificationResult;

            if (clsResult == null)
                return false;

            int classID = clsResult.get_BestClassId(0);
            ICscClass classObject = cscProject.get_ClassByID(classID);

            if (classObject == null)
                return false;

            return classObject.ValidClassificationResult;
        }

        /// <summary>
        /// Gets the class name.
        /// </summary>
        /// <param name="xDocInfo">Current document.</param>
        /// <param name="cscProject">Current project.</param>
        /// <returns>The class name defined. If it is not defined, an empty string.</returns>
        public static string GetClassNameFromClsResult(this ICscXDocInfo xDocInfo, ICscProject cscProject)
        {
            // The extraction class has priority over the classification result. The name is
            // returned as stored, without looking it up in the project.
            if (xDocInfo.ExtractionClass.Length > 0)
                return xDocInfo.ExtractionClass;

            ICscResult clsResult = xDocInfo.ClassificationResult;

            if (clsResult == null)
                return string.Empty;

            int classID = clsResult.get_BestClassId(0);
            ICscClass classObject = cscProject.get_ClassByID(classID);

            if (classObject == null)
                return string.Empty;

            return classObject.Name;
        }

        /// <summary>
        /// Gets the class from classification results.
        /// </summary>
        /// <param name="xDocInfo">Current document</param>
        /// <param name="cscProject">Current project</param>
        /// <returns>The class defined. If it is not defined, null.</returns>
        public static ICscClass GetClassFromClsResult(this ICscXDocInfo xDocInfo, ICscProject cscProject)
        {
            // Unlike the name variant, this looks the class up by name, so the result may still be
            // null when that class is not defined.
            if (xDocInfo.ExtractionClass.Length > 0)
                return cscProject.get_ClassByName(xDocInfo.ExtractionClass);

            ICscResult clsResult = xDocInfo.ClassificationResult;

            if (clsResult == null)
                return null;

            int classID = clsResult.get_BestClassId(0);
            return cscProject.get_ClassByID(classID);

        }

        /// <summary>
        /// Classify to a particular class.
        /// </summary>
        /// <param name="xDocInfo">The xDocInfo instance</param>
        /// <param name="cscProject">The CSC project</param>
        /// <param name="extractionClassName">The name of the extraction class</param>
        public static void ClassifyTo(this ICscXDocInfo xDocInfo, ICscProject cscProject, string extractionClassName)
        {
            // An unknown class name leaves the document unchanged.
            CscClass extractionClass = cscProject.get_ClassByName(extractionClassName);
            if (extractionClass == null)
            {
                return;
            }

            CscXDocument xDocument = (CscXDocument) xDocInfo.XDocument;
            // The cast needs the XDocument to be the project CscXDocument, or it throws
            // InvalidCastException.
            extractionClass.InitializeXDocFieldsPreserve(xDocument);
        }
    }
}
