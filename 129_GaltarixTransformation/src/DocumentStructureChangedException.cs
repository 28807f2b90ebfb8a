/*
 * Exception that stores a filename and reports that filename, unchanged, as its Message text.
 */
using System;

namespace Galtarix.Transformation
{
  public class DocumentStructureChangedException : Exception
  {
    string _filename;

    public DocumentStructureChangedException(string filename)
    {
      _filename = filename;
    }

    /// <summary>
    /// Replaces the base message entirely, so a null filename gives a null Message.
    /// </summary>
    public override string Message
    {
      get
      {
        return _filename;
      }
    }
  }
}
