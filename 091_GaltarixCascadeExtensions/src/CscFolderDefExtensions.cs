using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
    public static class CscFolderDefExtensions
    {
        public static void ClearScript(this ICscFolderDef current)
        {
            current.ScriptCode = string.Empty;
        }

        public static void SaveScript(this ICscFolderDef current, string path)
        {
            // A folder level above 0 maps to source type 3 and level 0 maps to source type 2.
            var projectSourceType = (eProjectSourceType)(current.Level > 0 ? 3 : 2);
            ScriptTools.SaveScript(current.ScriptCode, current.Name, projectSourceType, path, () => current.HasScriptCode);
        }

        /// <summary>
        /// Validates the folder and all its parent folders bottom up.
        /// </summary>
        /// <param name="current"></param>
        /// <param name="xFolder"></param>
        public static void ValidateFolderBottomUp(this CscFolderDef current, Galtarix.Cascade.XDoc.CscXFolder xFolder)
        {
            if (!current.Validate(xFolder))
            {
                //stops if any validation returns false, i.e. cancels the rest.
                return;
            }

            // The walk ends at whichever top comes first, the definition chain or the document
            // folder chain, so both climb in step.
            if (current.ParentFolder == null)
            {
                return;
            }

            if (xFolder.ParentFolder == null)
            {
                return;
            }

            current.ParentFolder.ValidateFolderBottomUp(xFolder.ParentFolder);
        }
    }
}
