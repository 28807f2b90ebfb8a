/*
 * Zips a project's folder into the temp directory. ArchiveProjectFolder names the zip after the
 * project id. It then uses FileSearcher to collect every entry under the project file's folder,
 * leaving out the project file, its lock file and any configured exclusions, and passes the list
 * to the archive library. Progress events from the archiver are forwarded as repository progress
 * events, and a cancellation set by a listener is passed back to the archiver.
 */
using Galtarix.TransConf.Repository.Interface;
using Galtarix.Utils.Archive;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  internal class ProjectArchiver
  {
    private readonly ProjectInfo _projectInfo;

    public ProjectArchiver(ProjectInfo projectInfo)
    {
      this._projectInfo = projectInfo;
      this.ExcludedFiles = new List<string>();
      this.ExcludedPaths = new List<string>();
    }

    public EventHandler<Galtarix.TransConf.Repository.Interface.ProgressChangedEventArgs> ProgressChangedEvent { get; set; }

    public List<string> ExcludedFiles { get; set; }

    public List<string> ExcludedPaths { get; set; }

    public FileInfo ArchiveProjectFolder()
    {
      string projectFolderZipFileName = ProjectArchiver.GetProjectFolderZipFileName(this._projectInfo);
      FileInfo zipFileName = new FileInfo(Path.Combine(Path.GetTempPath(), projectFolderZipFileName));
      List<string> fileList = this.GetFileListFromProjectFolder(this._projectInfo.FileInfo);
      zipFileName = this.ZipProjectFolder(zipFileName, fileList);
      return zipFileName;
    }

    /// <summary>
    /// Example: id "P42" gives "P42.zip". An empty id uses a random file name whose extension is
    /// replaced by zip.
    /// </summary>
    private static string GetProjectFolderZipFileName(ProjectInfo projectInfo) => Path.ChangeExtension(projectInfo.Identity.Id.Length > 0 ? projectInfo.Identity.Id : Path.GetRandomFileName(), "zip");

    private List<string> GetFileListFromProjectFolder(FileInfo projectFileInfo)
    {
      FileSearcher fileSearcher = new FileSearcher()
      {
        SearchOption = SearchOption.AllDirectories,
        SearchPattern = "*.*",
        SearchPath = projectFileInfo.DirectoryName
      };
      fileSearcher.ExcludedFiles.Add(projectFileInfo.FullName);
      // The lock file sits beside the project file with the same name and the .lck extension.
      fileSearcher.ExcludedFiles.Add(Path.ChangeExtension(projectFileInfo.FullName, "lck"));
      foreach (string excludedFile in this.ExcludedFiles)
        fileSearcher.ExcludedFiles.Add(excludedFile);
      foreach (string excludedPath in this.ExcludedPaths)
        fileSearcher.ExcludedPaths.Add(excludedPath);
      return fileSearcher.Collect().ToList<string>();
    }

    private FileInfo ZipProjectFolder(FileInfo zipFileName, List<string> fileList)
    {
      IZipArchiver zipArchiver = ArchiverFactory.Create();
      zipArchiver.FileNotReadableEvent += new EventHandler<FilenameEventArgs>(ProjectArchiver.OnFileReadError);
      zipArchiver.ProgressChangedEvent += new EventHandler<Galtarix.Utils.Archive.ProgressChangedEventArgs>(this.OnProgressChangedProxy);
      zipArchiver.CompressFiles(zipFileName.FullName, fileList, this._projectInfo.FileInfo.Directory.FullName);
      return zipFileName;
    }

    private static void OnFileReadError(object sender, FilenameEventArgs e)
    {
      if (!(sender is IZipArchiver))
        return;
      // An unreadable file cancels the archive unless its name ends with project.lck, so an
      // unreadable project lock file is tolerated.
      e.Cancel = !e.Filename.EndsWith("project.lck");
    }

    private void OnProgressChangedProxy(
      object sender,
      Galtarix.Utils.Archive.ProgressChangedEventArgs e)
    {
      // With no subscriber, the archiver's cancel flag is left as it is.
      if (this.ProgressChangedEvent == null)
        return;
      Galtarix.TransConf.Repository.Interface.ProgressChangedEventArgs args = new Galtarix.TransConf.Repository.Interface.ProgressChangedEventArgs(e.ProgressPercentage, e.Cancel);
      this.ProgressChangedEvent((object) this, args);
      // Copies the listener's cancel choice back so the archiver can stop.
      e.Cancel = args.Cancel;
    }
  }
}
