/*
 * Implements IFileSystemHandler over System.IO; LogsPurger uses it to list log files in a
 * directory, read their last write time and delete them.
 */
namespace Galtarix.Mailroom.Logger.Helpers
{
    using System;
    using System.IO;
    using Galtarix.Mailroom.Logger.Interfaces;

    public class FileHandler : IFileSystemHandler
    {
        public DateTime GetLastWriteTime(string fileName)
        {
            FileInfo fileInfo = new FileInfo(fileName);
            return fileInfo.LastWriteTime;
        }

        public void Delete(string fileName)
        {
            File.Delete(fileName);
        }

        public string[] GetFilesInDirectory(string path, string searchPattern, SearchOption searchOptions)
        {
            // Throws if the directory is missing, which is why LogsPurger checks IsDirExists
            // first.
            string[] files = Directory.GetFiles(path, searchPattern, searchOptions);
            return files;
        }

        public bool IsDirExists(string path)
        {
            return Directory.Exists(path);
        }
    }
}
