/*
 * Carries one path string as event data, set only by the constructor.
 */
namespace Galtarix.Transformation.Shared
{
  public class DirectoryLockedEventArgs
  {
    public DirectoryLockedEventArgs(string path)
    {
      Path = path;
    }

    public string Path { get; private set; }
  }
}
