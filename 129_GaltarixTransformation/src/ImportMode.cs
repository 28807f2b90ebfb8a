namespace Galtarix.Transformation
{
     /// <summary>
     /// Automatic is zero, so an unassigned ImportMode field defaults to it.
     /// </summary>
     public enum ImportMode {

          /// <summary>
          /// Automatic leaves the choice among the three explicit import sources open.
          /// </summary>
          Automatic = 0,

          /// <summary>
          /// Use the export XDocument arrangement to import the documents.
          /// </summary>
          FromXFolder = 1,

          /// <summary>
          /// Use the global xml to run the import.
          /// </summary>
          FromXDocument = 2,

          /// <summary>
          /// Import files as they are. A document is created for each file found in the import directory.
          /// </summary>
          FromSourceFile = 3
     }
}
