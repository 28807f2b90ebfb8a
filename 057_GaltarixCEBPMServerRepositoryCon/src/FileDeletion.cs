/*
 * Deletes a file if it exists. A null or missing file is ignored, and only IOException is
 * swallowed.
 */
using System.IO;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  internal static class FileDeletion
  {
    internal static void TryToDeleteFile(FileInfo zipFile)
    {
      try
      {
        if (zipFile == null || !zipFile.Exists)
          return;
        zipFile.Delete();
      }
      catch (IOException)
      {
      }
    }
  }
}
