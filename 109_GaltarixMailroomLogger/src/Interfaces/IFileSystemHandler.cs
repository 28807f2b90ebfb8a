/*
 * File listing, last write time, deletion and directory check, as LogsPurger uses them to purge
 * old logs.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    using System;
    using System.IO;

    public interface IFileSystemHandler
    {
        DateTime GetLastWriteTime(string fileName);

        void Delete(string fileName);

        string[] GetFilesInDirectory(string path, string searchPattern, SearchOption searchOptions);

        bool IsDirExists(string path);
    }
}
