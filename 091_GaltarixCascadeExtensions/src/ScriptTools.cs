using System;
using System.IO;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Tools to save a script to a file
    /// </summary>
    public static class ScriptTools
    {
        /// <summary>
        /// Saves a script, if the class has a script code.
        /// </summary>
        /// <param name="scriptCode">code to be saved as a separate file</param>
        /// <param name="name">The name of class, folder or empty for root class and folder</param>
        /// <param name="sourceType">If it is a script related to a class, root class, folder or root folder</param>
        /// <param name="path">where the file will be located</param>
        /// <param name="hasScriptCode">Provides the information about the existence of the script code</param>
        public static void SaveScript(string scriptCode, string name, eProjectSourceType sourceType, string path, Func<bool> hasScriptCode)
        {
            // The path is checked before hasScriptCode is called, so a missing path throws even
            // when there is no script to write.
            if (string.IsNullOrEmpty(path))
            {
                throw new ArgumentException(nameof(path));
            }

            if (!hasScriptCode())
            {
                return;
            }

            string scriptFilename = CreateFilename(name, sourceType);
            var scriptFilePath = Path.Combine(path, scriptFilename);

            // CreateText overwrites any existing file with the same name.
            using (StreamWriter file = File.CreateText(scriptFilePath))
            {
                file.Write(scriptCode);
            }

        }

        /// <summary>
        /// Creates a file of the script.
        /// </summary>
        /// <param name="name">Name of the class or null if it is the root folder or class.</param>
        /// <param name="type">The type to be scripted.</param>
        /// <returns>A file name</returns>
        /// <exception cref="System.ArgumentNullException">name</exception>
        /// <exception cref="System.ArgumentOutOfRangeException">type</exception>
        public static string CreateFilename(string name, eProjectSourceType type)
        {
            // Name must not be null, even for the root types that ignore it. An empty string is
            // accepted, and for Class it gives "Class_.vb".
            if (name == null)
                throw new ArgumentNullException(nameof(name));

            switch (type)
            {
                case eProjectSourceType.ProjectClass:
                    return "_ProjectClass.vb";

                case eProjectSourceType.Class:
                    // The name is inserted as it is, so characters that are not valid in file
                    // names will make file creation fail later.
                    return $"Class_{name}.vb";

                case eProjectSourceType.RootFolder:
                    return "_ProjectFolder.vb";

                case eProjectSourceType.Folder:
                    return $"Folder_{name}.vb";

                default:
                    throw new ArgumentOutOfRangeException(nameof(type), type, null);
            }
        }
    }
}
