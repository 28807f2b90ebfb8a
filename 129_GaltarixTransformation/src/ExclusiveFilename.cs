using System;
using System.Collections.Generic;
using System.IO;

namespace Galtarix.Transformation
{
    /// <summary>
    /// File names that are not taken yet: the name itself, else the name with _1, _2, ... before
    /// its extension.
    /// </summary>
    public static class ExclusiveFilename
    {
        /// <summary>
        /// A full name in the target folder that no file there has.
        /// </summary>
        public static string GetUniqueFilename(string fileName, string targetFolder)
        {
            return GetUniqueFilename(fileName, targetFolder, string.Empty, null);
        }

        /// <summary>
        /// A full name in the target folder (the suffix added to the name) that no file there has
        /// and that is not among the reserved names.
        /// </summary>
        public static string GetUniqueFilename(string fileName, string targetFolder, string suffix, IList<string> reservedNames)
        {
            var name = Path.GetFileNameWithoutExtension(fileName) + suffix + Path.GetExtension(fileName);
            return GetUniqueFilename(name, candidate => reservedNames != null && reservedNames.Contains(Path.GetFileName(candidate)), targetFolder, Path.GetExtension(fileName));
        }

        /// <summary>
        /// A full name (in the folder, else in the name's own folder) with the extension, that is
        /// not taken: neither by a file when a folder is given, nor by the check.
        /// </summary>
        public static string GetUniqueFilename(string fileName, Func<string, bool> isTaken, string folder, string extension)
        {
            var directory = folder ?? Path.GetDirectoryName(fileName) ?? string.Empty;
            extension = string.IsNullOrEmpty(extension) ? Path.GetExtension(fileName) : (extension.StartsWith(".") ? extension : "." + extension);
            var baseName = Path.GetFileNameWithoutExtension(fileName);
            var candidate = Path.Combine(directory, baseName + extension);
            for (var index = 1; (folder != null && File.Exists(candidate)) || (isTaken != null && isTaken(candidate)); index++)
            {
                candidate = Path.Combine(directory, baseName + "_" + index + extension);
            }

            return candidate;
        }
    }
}
