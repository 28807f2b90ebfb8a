using System;
using System.Collections.Generic;

using IProject = Galtarix.Cascade.Project;
using IXDoc = Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
	/// <summary>
	/// Provides extension members for an XdocFolder from XDoc or from Project
	/// </summary>
	public static partial class CscXFolderExtensions
	{
        /// <summary>
        /// Gets Xdoc Infos that trained for layout classification
        /// </summary>
        /// <param name="xFolder">current folder</param>
        /// <param name="project">current project</param>
        /// <param name="useForClassification">func that checks if doc should be used for classification and for layout</param>
        /// <returns></returns>
        public static IEnumerable<IXDoc.CscXDocInfo> GetXDocInfosForLayoutClassificationTraining(this IXDoc.CscXFolder xFolder, IProject.ICscProject project, Func<IXDoc.ICscXDocInfo, IProject.ICscProject, bool> useForClassification)
        {
            var docInfos = xFolder.DocInfos;
            // The count is taken once. Document infos added to the folder during enumeration are
            // not visited.
            var docInfosCount = docInfos.Count;

            for (int xDocInfoIndex = 0; xDocInfoIndex < docInfosCount; ++xDocInfoIndex)
            {
                var xDocInfo = docInfos[xDocInfoIndex];

                // The caller's filter runs first. Documents without an extraction class are
                // skipped before the class lookup, which cannot handle a missing name.
                if (!useForClassification((IXDoc.ICscXDocInfo) xDocInfo, project))
                {
                    continue;
                }

                var extractionClassName = xDocInfo.ExtractionClass;

                if (string.IsNullOrEmpty(extractionClassName))
                {
                    continue;
                }

                var extractionClass = project.get_ClassByName(extractionClassName);

                if (extractionClass == null || !extractionClass.TrainForLayoutClassification)
                    continue;

                yield return xDocInfo;
            }
        }

        /// <summary>
        /// Check if docInfo with passed file name exist.
        /// </summary>
        /// <param name="xFolder">current project folder</param>
		/// <param name="filename">filename of DocInfo</param>
        /// <returns>true is DocInfo is found, otherwise false</returns>
        public static bool Contains(this IXDoc.CscXFolder xFolder, string filename)
        {
            // The search covers every document at all levels of the folder by global index, not
            // only this folder's own DocInfos. The total count is read again on every pass. The
            // name comparison is ordinal and case-sensitive.
            for (int docIndx = 0; docIndx < xFolder.GetTotalDocumentCount(); docIndx++)
            {
                IXDoc.CscXDocInfo xDocInfo = xFolder.GetDocInfoByGlobalIndex(docIndx);
                if (xDocInfo.FileName.Equals(filename))
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Finds the definition folder for a fieldname
        /// </summary>
        /// <param name="xFolder">current folder</param>
        /// <param name="folderName">name of field to check</param>
        /// <returns>the current or one of the parent folders that contains the field definition</returns>
        public static IXDoc.CscXFolder FindDefinitionFolder(this IXDoc.CscXFolder xFolder, string folderName)
        {
            while (xFolder != null)
            {
                // The search climbs only while the direct parent also defines the field. The
                // result is the highest ancestor reached through an unbroken chain, and the
                // starting folder is returned when its parent lacks the field.
                if ((xFolder.ParentFolder == null) || !xFolder.ParentFolder.Fields.get_Exists(folderName))
                    break;

                xFolder = xFolder.ParentFolder;
            }

            return xFolder;
        }

        /// <summary>
        /// Execute the specified method, modifying the folder access permissions such that a CSC function will 
        /// have unlimited access to all levels in the folder hierarchy.
        /// </summary>
        /// <param name="xFolder">The starting folder (i.e. the active folder manager)</param>
        /// <param name="executeAction">Method to execute with the modified folder access</param>
        public static void ExecuteWithFullFolderAccess(this IXDoc.CscXFolder xFolder, Action executeAction)
        {
            // Permissions are set on the root folder so that they apply to the whole hierarchy.
            // The original value is restored in the finally even when the action throws.
            IXDoc.CscXFolder rootFolder = xFolder.GetRootFolder();
            uint originalFolderAccessPermissions = rootFolder.GetFolderAccessPermissions();
            // uint.MaxValue sets every permission bit.
            rootFolder.SetFolderAccessPermissions(uint.MaxValue);
            try
            {
                executeAction();
            }
            finally
            {
                rootFolder.SetFolderAccessPermissions(originalFolderAccessPermissions);
            }
        }

        /// <summary>
        /// Execute the specified method, modifying the folder access permissions such that a CSC function will 
        /// have no access to all levels in the folder hierarchy.
        /// </summary>
        /// <param name="xFolder">The starting folder (i.e. the active folder manager)</param>
        /// <param name="executeAction">Method to execute with the modified folder access</param>
        public static void ExecuteWithFolderAccessDenied(this IXDoc.CscXFolder xFolder, Action executeAction)
        {
            // The original permissions are captured before they are denied, so the finally can
            // restore them after the action, even when it fails.
            IXDoc.CscXFolder rootFolder = xFolder.GetRootFolder();
            uint originalFolderAccessPermissions = rootFolder.GetFolderAccessPermissions();
            rootFolder.SetFolderAccessPermission(IXDoc.CscXFolderAccessPermissions.cscXFolderAccessNone);
            try
            {
                executeAction();
            }
            finally
            {
                rootFolder.SetFolderAccessPermissions(originalFolderAccessPermissions);
            }
        }
    }
}
