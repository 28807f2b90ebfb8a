namespace Galtarix.Transformation.Interfaces {

     /// <summary>
     /// Defines the document save type.
     /// </summary>
     public enum DocumentSetSaveType {
          SaveAll = 1,
          SaveSelectedDocuments = 2,
     }
}
