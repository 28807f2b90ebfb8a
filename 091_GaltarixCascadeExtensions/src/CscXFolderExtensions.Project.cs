using IProject = Galtarix.Cascade.Project;
using IXDoc = Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
	public static partial class CscXFolderExtensions
	{
        /// <summary>
        /// Check if docInfo with passed file name exist.
        /// </summary>
        /// <param name="xFolder">current folder</param>
		/// <param name="filename">filename of DocInfo</param>
        /// <returns>true is DocInfo is found, otherwise false</returns>
        public static bool Contains(this IXDoc.CscXFolder xFolder, string filename)
        {
            IProject.CscXFolder folder = (IProject.CscXFolder) xFolder;
            return Contains(folder, filename);
        }
	}
}
