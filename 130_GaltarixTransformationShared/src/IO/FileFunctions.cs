using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml.Linq;
using Galtarix.Transformation.Shared.FileExtensions;

namespace Galtarix.Transformation.Shared.IO
{
  /// <summary>
  /// File and folder helpers shared by the modules: copies, read-only attributes, unique names,
  /// lock files and the private folder of an application.
  /// </summary>
  public class FileFunctions
  {
    /// <summary>
    /// Result of a lock file request, as in Locker.
    /// </summary>
    public enum eLockingResult
    {
      Ok = 0,
      Busy = 1,
      Fail = 2,
      Timeout = 3,
      Abort = 4
    }

    /// <summary>
    /// Signal that ends a wait for a lock file; SetSignal sets it.
    /// </summary>
    public class clsSignal : TerminateWaitingSignal
    {
      public void SetSignal()
      {
        Set();
      }
    }

    /// <summary>
    /// Copies the folder with its files and subfolders; files that exist in the target are
    /// overwritten.
    /// </summary>
    public static void CopyDirectory(string sourcePath, string targetPath)
    {
      Directory.CreateDirectory(targetPath);
      foreach (var file in Directory.GetFiles(sourcePath))
        File.Copy(file, Path.Combine(targetPath, Path.GetFileName(file)), true);
      foreach (var directory in Directory.GetDirectories(sourcePath))
        CopyDirectory(directory, Path.Combine(targetPath, Path.GetFileName(directory)));
    }

    /// <summary>
    /// Copies the file over any existing target and clears the copy's read-only attribute.
    /// </summary>
    public static void CopyFileAndMakeWriteable(string sourceFilename, string targetFilename)
    {
      File.Copy(sourceFilename, targetFilename, true);
      RemoveReadOnlyAttributes(targetFilename);
    }

    /// <summary>
    /// Clears the read-only attribute of a file or folder, and with recursive of everything in
    /// the folder. Without throwOnError a failure is ignored.
    /// </summary>
    public static void RemoveReadOnlyAttributes(string path, bool recursive = false, bool throwOnError = true)
    {
      try
      {
        foreach (var entry in GetEntries(path, recursive))
        {
          var attributes = File.GetAttributes(entry);
          if ((attributes & FileAttributes.ReadOnly) != 0)
            File.SetAttributes(entry, attributes & ~FileAttributes.ReadOnly);
        }
      }
      catch (Exception) when (!throwOnError)
      {
      }
    }

    /// <summary>
    /// True when the file or folder, or with recursive anything in the folder, is read-only.
    /// Without throwOnError a path that cannot be read gives false.
    /// </summary>
    public static bool IsReadOnly(string path, bool recursive = false, bool throwOnError = true)
    {
      try
      {
        return GetEntries(path, recursive).Any(entry => (File.GetAttributes(entry) & FileAttributes.ReadOnly) != 0);
      }
      catch (Exception) when (!throwOnError)
      {
        return false;
      }
    }

    private static IEnumerable<string> GetEntries(string path, bool recursive)
    {
      var entries = new List<string> { path };
      if (recursive && Directory.Exists(path))
        entries.AddRange(Directory.GetFileSystemEntries(path, "*", SearchOption.AllDirectories));
      return entries;
    }

    /// <summary>
    /// Returns the filename when no such file exists, else the first free name with a counter,
    /// "a.xdc" giving "a_0.xdc", then "a_1.xdc".
    /// </summary>
    public static string CreateUniqueFilename(string filename)
    {
      var uniqueFilename = filename;
      for (var count = 0; File.Exists(uniqueFilename); count++)
      {
        uniqueFilename = Path.Combine(Path.GetDirectoryName(filename),
          Path.GetFileNameWithoutExtension(filename) + "_" + count + Path.GetExtension(filename));
      }
      return uniqueFilename;
    }

    /// <summary>
    /// The XDocument name that belongs to an image or other file: "scan.tif" gives "scan.xdc".
    /// </summary>
    public static string GetXDocFilename(string filename)
    {
      return Path.ChangeExtension(filename, FileExtension.XDocument.Default);
    }

    public static bool IsLegalDirectoryName(string name)
    {
      return !string.IsNullOrWhiteSpace(name) && NameChecker.IsValidFilename(name);
    }

    /// <summary>
    /// Creates the folder together with all missing parent folders.
    /// </summary>
    public static void RecursiveCreatePath(string path)
    {
      Directory.CreateDirectory(path);
    }

    /// <summary>
    /// The folder below the program that its configuration file names in probing privatePath, the
    /// first one when there are several; empty when the file or the entry does not exist.
    /// </summary>
    public static string GetPrivateFolder(string configFile)
    {
      if (!File.Exists(configFile))
        return string.Empty;

      var probing = XDocument.Load(configFile).Descendants().FirstOrDefault(element => element.Name.LocalName == "probing");
      var privatePath = probing == null ? null : (string)probing.Attribute("privatePath");
      return string.IsNullOrEmpty(privatePath) ? string.Empty : privatePath.Split(';')[0];
    }

    /// <summary>
    /// Creates the lock file in the folder, waiting and retrying as Locker does while another
    /// holder has it. Returns null when it is not obtained; lockingResult tells why.
    /// </summary>
    public static FileStream GetLockFileWithRetry(string path, string filename, int sleepInterval, int retries, TerminateWaitingSignal signal, ref eLockingResult lockingResult)
    {
      var result = (Locker.LockingResult)lockingResult;
      var lockFile = Locker.GetLockFileWithRetry(path, filename, sleepInterval, retries, signal, ref result);
      lockingResult = (eLockingResult)result;
      return lockFile;
    }

    /// <summary>
    /// Closing the lock file deletes it.
    /// </summary>
    public static void ReleaseLockFile(FileStream lockFile)
    {
      if (lockFile != null)
        lockFile.Close();
    }

    /// <summary>
    /// Waits until no file in the folder matches the pattern. Like the lock retries, it tries
    /// retries + 1 times, sleeping in between, and gives false on timeout or when the signal is set.
    /// </summary>
    public static bool WaitForNoFiles(string path, string searchPattern, int sleepInterval, int retries, TerminateWaitingSignal signal)
    {
      while (Directory.GetFiles(path, searchPattern).Any())
      {
        if (retries-- == 0)
          return false;

        Thread.Sleep(sleepInterval);
        if (signal != null && signal.Check())
          return false;
      }
      return true;
    }
  }
}
