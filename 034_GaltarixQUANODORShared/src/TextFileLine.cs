/*
 * Holds one line of text with the file position where it starts and the position where the next
 * line begins.
 */
namespace Galtarix.QUANODOR.Shared
{
   public class TextFileLine
   {
      public string Line;
      public long FilePosition;
      public long NextLinePosition;

      public TextFileLine()
      {
      }

      public TextFileLine(string line, long filePosition, long nextLinePosition)
      {
         Line = line;
         FilePosition = filePosition;
         NextLinePosition = nextLinePosition;
      }
   }
}
