/*
 * Selects SQLite or in-memory storage; default value 0 matches neither member.
 */
namespace Galtarix.Transformation
{
     public enum eDocumentSetType {

          SQLite = 1,
          InMemory = 2

     }
}
