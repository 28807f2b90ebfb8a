/*
 * Lists file-system entries under a search path, leaving out configured excluded paths and exact
 * excluded file names.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  internal class FileSearcher
  {
    public FileSearcher()
    {
      this.SearchPattern = "*.*";
      this.SearchOption = SearchOption.TopDirectoryOnly;
      this.ExcludedFiles = new Collection<string>();
      this.ExcludedPaths = new Collection<string>();
    }

    public Collection<string> ExcludedFiles { get; }

    public Collection<string> ExcludedPaths { get; }

    public string SearchPattern { get; set; }

    public SearchOption SearchOption { get; set; }

    public string SearchPath { get; set; }

    public IEnumerable<string> Collect(string searchPath)
    {
      this.SearchPath = searchPath;
      return this.Collect();
    }

    /// <summary>
    /// Returns an empty sequence when the directory does not exist. Entries are enumerated lazily
    /// and include folders as well as files. An excluded path removes itself and everything beneath
    /// it, ignoring case: excluding C:\p\bin drops C:\p\bin\a.dll but keeps C:\p\binary. Excluded
    /// files must match exactly, including case.
    /// </summary>
    public IEnumerable<string> Collect() => !Directory.Exists(this.SearchPath) ? Enumerable.Empty<string>() : Directory.EnumerateFileSystemEntries(this.SearchPath, this.SearchPattern, this.SearchOption).Where<string>((System.Func<string, bool>) (file => !this.ExcludedPaths.Any<string>((System.Func<string, bool>) (filePath => file.Equals(filePath, System.StringComparison.OrdinalIgnoreCase) || file.StartsWith(filePath + "\\", System.StringComparison.OrdinalIgnoreCase))) && !this.ExcludedFiles.Contains(file)));
  }
}
