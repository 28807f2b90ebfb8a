/*
 * Read-only query contract over named document subsets.
 */
using System.Collections.Generic;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
     public interface IDocumentSetReadOnly
     {
          IList<string> GetDocumentSubSetNames();
          IDocumentSubSet GetDocumentSubSet(string docSubSetName);
          /// <summary>
          /// Result maps string keys to document lists, selected by subset name and class name.
          /// </summary>
          Dictionary<string, List<IDocument>> GetDocumentsForTraining(string subSetname, string classname);
     }
}
