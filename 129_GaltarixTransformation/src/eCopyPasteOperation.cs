/*
 * Chooses between copying and cutting; Copy is the default value 0.
 */
namespace Galtarix.Transformation
{
     public enum eCopyPasteOperation
     {
          Copy = 0,
          Cut = 1,

     }
}
