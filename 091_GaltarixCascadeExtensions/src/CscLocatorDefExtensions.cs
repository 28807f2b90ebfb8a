using Galtarix.Cascade.Project;
using System;

namespace Galtarix.Cascade.Extensions
{
    public static class CscLocatorDefExtensions
    {
        #region methods

        /// <summary>
        /// Returns the class that owns this locator.
        /// </summary>
        /// <param name="cscProject">The CscProject.</param>
        /// <returns>The class that owns this locator.</returns>
        public static CscClass GetOwnerClass(this CscLocatorDef cscLocatorDef, ICscProject cscProject)
        {
            // The root class is reached through RootClass rather than ClassByID.
            if (cscLocatorDef.ClassID == CscClassExtensions.ROOT_CLASS_ID)
            {
                return cscProject.RootClass;
            }
            return cscProject.get_ClassByID(cscLocatorDef.ClassID);
        }

        /// <summary>
        /// Copies the specified parent locator def to our instance (using intermediate file exportFilename)
        /// </summary>
        /// <param name="cscLocatorDef">The CSC locator definition that is being duplicated into the parent's. Normally this is a locator that inherits from the parent locator. E.g. cscLocatorDef is a document locator that overrides the parent document class locator</param>
        /// <param name="parentLocatorDef">The parent CSC locator definition.</param>
        /// <param name="exportFilename">The name of the temp xml file that is used.</param>
        public static void CopyFrom(this CscLocatorDef cscLocatorDef, CscLocatorDef parentLocatorDef, string exportFilename)
        {
            // The copy goes through a file: the parent exports and this locator imports. The file
            // at exportFilename is overwritten and is not deleted afterwards.
            parentLocatorDef.ExportLocatorMethod(exportFilename, String.Empty);
            cscLocatorDef.ImportLocatorMethod(exportFilename, String.Empty);
        }

        #endregion methods
    }
}
