/*
 * A non-generic list that also exposes a replaceable list of matrix columns.
 */
using System.Collections;
using System.Collections.Generic;
using System.Windows;
namespace Galtarix.ProjectBuilder.Core.Classes.General {
   public interface IDataMatrix : IList {
      List<MatrixColumn> Columns { get; set;}
   }
}
