using System;
using System.Linq;

using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Extensions
{
  /// <summary>
  /// Turns each indexed collection of the document model (XDoc) and the project model (Project)
  /// into an IndexedCollection that can be walked as a sequence. Both namespaces are imported and
  /// define interfaces with the same names, so every type here is written with its namespace
  /// prefix. Without the prefix the compiler reports an ambiguous reference, and the two overloads
  /// for each name would collide. Each method only builds the wrapper. It never reads Count or an
  /// item itself; both are read through the two delegates whenever IndexedCollection calls them.
  /// </summary>
  public static class IndexedCollectionExtensions
  {
    /// <summary>
    /// The method is named AsEnumerable like the LINQ operator that System.Linq brings in. Where a
    /// collection type also implements IEnumerable&lt;T&gt;, the compiler picks the overload with
    /// the more specific parameter type, which is the one in this class. Renaming these methods
    /// would change which one callers get.
    /// </summary>
    public static IndexedCollection<XDoc.ICscFieldStatistics, XDoc.ICscFieldStatistic> AsEnumerable(this XDoc.ICscFieldStatistics indexedCollection)
    {
      // This is the pattern every overload follows. The first argument is the collection itself.
      // The second reads Count. The third reads the default indexer for one position. The lambdas
      // capture the parameter, so the wrapper keeps the collection alive and sees its live state
      // rather than a copy made here. If items are added or removed between delegate calls, the
      // wrapper sees the new count and items. No argument is checked here. A null collection is
      // wrapped without error, and whether a NullReferenceException follows when the delegates are
      // first invoked depends on IndexedCollection. Calling an extension method on a null
      // reference does not throw by itself.
      return new IndexedCollection<XDoc.ICscFieldStatistics, XDoc.ICscFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps folder field statistics. Count and the indexer are read through the delegates, just as
    /// in the other overloads.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXFolderFieldStatistics, XDoc.ICscXFolderFieldStatistic> AsEnumerable(this XDoc.ICscXFolderFieldStatistics indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXFolderFieldStatistics, XDoc.ICscXFolderFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXFolderFields, XDoc.ICscXFolderField> AsEnumerable(this XDoc.ICscXFolderFields indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXFolderFields, XDoc.ICscXFolderField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps the folders of a folder. Nested folders are not flattened into this sequence; each
    /// level has to be wrapped on its own.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXFolders, XDoc.ICscXFolder> AsEnumerable(this XDoc.ICscXFolders indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXFolders, XDoc.ICscXFolder>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    /// <summary>
    /// Wraps the document info entries of a folder as a sequence.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXDocInfos, XDoc.ICscXDocInfo> AsEnumerable(this XDoc.ICscXDocInfos indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocInfos, XDoc.ICscXDocInfo>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocBoxes, XDoc.ICscXDocBox> AsEnumerable(this XDoc.ICscXDocBoxes indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocBoxes, XDoc.ICscXDocBox>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocRepresentations, XDoc.ICscXDocRepresentation> AsEnumerable(this XDoc.ICscXDocRepresentations indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocRepresentations, XDoc.ICscXDocRepresentation>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocTableColumns, XDoc.ICscXDocTableColumn> AsEnumerable(this XDoc.ICscXDocTableColumns indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTableColumns, XDoc.ICscXDocTableColumn>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocTableCells, XDoc.ICscXDocTableCell> AsEnumerable(this XDoc.ICscXDocTableCells indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTableCells, XDoc.ICscXDocTableCell>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps the fields of a document. Subfields and alternatives are separate collections and need
    /// their own calls.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXDocFields, XDoc.ICscXDocField> AsEnumerable(this XDoc.ICscXDocFields indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocFields, XDoc.ICscXDocField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocSubFields, XDoc.ICscXDocSubField> AsEnumerable(this XDoc.ICscXDocSubFields indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocSubFields, XDoc.ICscXDocSubField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocFieldAlternatives, XDoc.ICscXDocFieldAlternative> AsEnumerable(this XDoc.ICscXDocFieldAlternatives indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocFieldAlternatives, XDoc.ICscXDocFieldAlternative>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps table rows. Cells of each row have to be wrapped through the ICscXDocTableCells
    /// overload.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXDocTableRows, XDoc.ICscXDocTableRow> AsEnumerable(this XDoc.ICscXDocTableRows indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTableRows, XDoc.ICscXDocTableRow>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    /// <summary>
    /// Wraps the pages of a document. Text lines, words and images of a page are not included and
    /// need their own calls.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXDocPages, XDoc.ICscXDocPage> AsEnumerable(this XDoc.ICscXDocPages indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocPages, XDoc.ICscXDocPage>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocTextLines, XDoc.ICscXDocTextLine> AsEnumerable(this XDoc.ICscXDocTextLines indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTextLines, XDoc.ICscXDocTextLine>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocBlocks, XDoc.ICscXDocBlock> AsEnumerable(this XDoc.ICscXDocBlocks indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocBlocks, XDoc.ICscXDocBlock>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps words. Items come back in the order of the underlying indexer.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXDocWords, XDoc.ICscXDocWord> AsEnumerable(this XDoc.ICscXDocWords indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocWords, XDoc.ICscXDocWord>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocImages, XDoc.ICscXDocImage> AsEnumerable(this XDoc.ICscXDocImages indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocImages, XDoc.ICscXDocImage>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocZones, XDoc.ICscXDocZone> AsEnumerable(this XDoc.ICscXDocZones indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocZones, XDoc.ICscXDocZone>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocAnchorZones, XDoc.ICscXDocAnchorZone> AsEnumerable(this XDoc.ICscXDocAnchorZones indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocAnchorZones, XDoc.ICscXDocAnchorZone>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps the source files of an ICscCDocSourceFiles collection, and the next overload wraps its
    /// pages. These are separate from the ICscXDocPages overload above.
    /// </summary>
    public static IndexedCollection<XDoc.ICscCDocSourceFiles, XDoc.ICscCDocSourceFile> AsEnumerable(this XDoc.ICscCDocSourceFiles indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscCDocSourceFiles, XDoc.ICscCDocSourceFile>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscCDocPages, XDoc.ICscCDocPage> AsEnumerable(this XDoc.ICscCDocPages indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscCDocPages, XDoc.ICscCDocPage>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocLines, XDoc.ICscXDocLine> AsEnumerable(this XDoc.ICscXDocLines indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocLines, XDoc.ICscXDocLine>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocBarcodes, XDoc.ICscXDocBarcode> AsEnumerable(this XDoc.ICscXDocBarcodes indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocBarcodes, XDoc.ICscXDocBarcode>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocValidationItems, XDoc.ICscXDocValidationItem> AsEnumerable(this XDoc.ICscXDocValidationItems indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocValidationItems, XDoc.ICscXDocValidationItem>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps an ICscXValues collection using its Count and default indexer, like the rest.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXValues, XDoc.ICscXValue> AsEnumerable(this XDoc.ICscXValues indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXValues, XDoc.ICscXValue>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocTableHeaderLines, XDoc.ICscXDocTableHeaderLine> AsEnumerable(this XDoc.ICscXDocTableHeaderLines indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTableHeaderLines, XDoc.ICscXDocTableHeaderLine>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocTableHeaderCells, XDoc.ICscXDocTableHeaderCell> AsEnumerable(this XDoc.ICscXDocTableHeaderCells indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTableHeaderCells, XDoc.ICscXDocTableHeaderCell>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocTableCellTemplates, XDoc.ICscXDocTableCellTemplate> AsEnumerable(this XDoc.ICscXDocTableCellTemplates indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTableCellTemplates, XDoc.ICscXDocTableCellTemplate>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Wraps verification items. Only the XDoc model has an overload for this type here.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXDocVerificationItems, XDoc.ICscXDocVerificationItem> AsEnumerable(this XDoc.ICscXDocVerificationItems indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocVerificationItems, XDoc.ICscXDocVerificationItem>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocAnnotations, XDoc.ICscXDocAnnotation> AsEnumerable(this XDoc.ICscXDocAnnotations indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocAnnotations, XDoc.ICscXDocAnnotation>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    /// <summary>
    /// These are the Project counterparts of the XDoc overloads above. They are separate because
    /// the Project interfaces are distinct types, even where their names match. The XDoc overloads
    /// do not accept a Project collection. The item type always comes from the same namespace as
    /// the collection type.
    /// </summary>
    public static IndexedCollection<Project.ICscFieldStatistics, Project.ICscFieldStatistic> AsEnumerable(this Project.ICscFieldStatistics indexedCollection)
    {
      return new IndexedCollection<Project.ICscFieldStatistics, Project.ICscFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXFolderFieldStatistics, Project.ICscXFolderFieldStatistic> AsEnumerable(this Project.ICscXFolderFieldStatistics indexedCollection)
    {
      return new IndexedCollection<Project.ICscXFolderFieldStatistics, Project.ICscXFolderFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXFolderFields, Project.ICscXFolderField> AsEnumerable(this Project.ICscXFolderFields indexedCollection)
    {
      return new IndexedCollection<Project.ICscXFolderFields, Project.ICscXFolderField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXFolders, Project.ICscXFolder> AsEnumerable(this Project.ICscXFolders indexedCollection)
    {
      return new IndexedCollection<Project.ICscXFolders, Project.ICscXFolder>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    /// <summary>
    /// This is the Project version of the document info wrapper. It behaves the same as the XDoc
    /// overload.
    /// </summary>
    public static IndexedCollection<Project.ICscXDocInfos, Project.ICscXDocInfo> AsEnumerable(this Project.ICscXDocInfos indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocInfos, Project.ICscXDocInfo>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocBoxes, Project.ICscXDocBox> AsEnumerable(this Project.ICscXDocBoxes indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocBoxes, Project.ICscXDocBox>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocRepresentations, Project.ICscXDocRepresentation> AsEnumerable(this Project.ICscXDocRepresentations indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocRepresentations, Project.ICscXDocRepresentation>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTableColumns, Project.ICscXDocTableColumn> AsEnumerable(this Project.ICscXDocTableColumns indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableColumns, Project.ICscXDocTableColumn>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTableCells, Project.ICscXDocTableCell> AsEnumerable(this Project.ICscXDocTableCells indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableCells, Project.ICscXDocTableCell>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocFields, Project.ICscXDocField> AsEnumerable(this Project.ICscXDocFields indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocFields, Project.ICscXDocField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocSubFields, Project.ICscXDocSubField> AsEnumerable(this Project.ICscXDocSubFields indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocSubFields, Project.ICscXDocSubField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocFieldAlternatives, Project.ICscXDocFieldAlternative> AsEnumerable(this Project.ICscXDocFieldAlternatives indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocFieldAlternatives, Project.ICscXDocFieldAlternative>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTableRows, Project.ICscXDocTableRow> AsEnumerable(this Project.ICscXDocTableRows indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableRows, Project.ICscXDocTableRow>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    /// <summary>
    /// This is the Project version of the page wrapper. Its item type is Project.ICscXDocPage.
    /// </summary>
    public static IndexedCollection<Project.ICscXDocPages, Project.ICscXDocPage> AsEnumerable(this Project.ICscXDocPages indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocPages, Project.ICscXDocPage>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTextLines, Project.ICscXDocTextLine> AsEnumerable(this Project.ICscXDocTextLines indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTextLines, Project.ICscXDocTextLine>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocBlocks, Project.ICscXDocBlock> AsEnumerable(this Project.ICscXDocBlocks indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocBlocks, Project.ICscXDocBlock>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocWords, Project.ICscXDocWord> AsEnumerable(this Project.ICscXDocWords indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocWords, Project.ICscXDocWord>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocImages, Project.ICscXDocImage> AsEnumerable(this Project.ICscXDocImages indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocImages, Project.ICscXDocImage>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocZones, Project.ICscXDocZone> AsEnumerable(this Project.ICscXDocZones indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocZones, Project.ICscXDocZone>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocAnchorZones, Project.ICscXDocAnchorZone> AsEnumerable(this Project.ICscXDocAnchorZones indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocAnchorZones, Project.ICscXDocAnchorZone>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscCDocSourceFiles, Project.ICscCDocSourceFile> AsEnumerable(this Project.ICscCDocSourceFiles indexedCollection)
    {
      return new IndexedCollection<Project.ICscCDocSourceFiles, Project.ICscCDocSourceFile>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscCDocPages, Project.ICscCDocPage> AsEnumerable(this Project.ICscCDocPages indexedCollection)
    {
      return new IndexedCollection<Project.ICscCDocPages, Project.ICscCDocPage>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocLines, Project.ICscXDocLine> AsEnumerable(this Project.ICscXDocLines indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocLines, Project.ICscXDocLine>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocBarcodes, Project.ICscXDocBarcode> AsEnumerable(this Project.ICscXDocBarcodes indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocBarcodes, Project.ICscXDocBarcode>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocValidationItems, Project.ICscXDocValidationItem> AsEnumerable(this Project.ICscXDocValidationItems indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocValidationItems, Project.ICscXDocValidationItem>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXValues, Project.ICscXValue> AsEnumerable(this Project.ICscXValues indexedCollection)
    {
      return new IndexedCollection<Project.ICscXValues, Project.ICscXValue>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTableHeaderLines, Project.ICscXDocTableHeaderLine> AsEnumerable(this Project.ICscXDocTableHeaderLines indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableHeaderLines, Project.ICscXDocTableHeaderLine>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTableHeaderCells, Project.ICscXDocTableHeaderCell> AsEnumerable(this Project.ICscXDocTableHeaderCells indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableHeaderCells, Project.ICscXDocTableHeaderCell>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTableCellTemplates, Project.ICscXDocTableCellTemplate> AsEnumerable(this Project.ICscXDocTableCellTemplates indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableCellTemplates, Project.ICscXDocTableCellTemplate>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// This is the Project version of the annotation wrapper. It is the last overload that wraps a
    /// collection with Count and a default indexer.
    /// </summary>
    public static IndexedCollection<Project.ICscXDocAnnotations, Project.ICscXDocAnnotation> AsEnumerable(this Project.ICscXDocAnnotations indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocAnnotations, Project.ICscXDocAnnotation>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// This is the only overload whose source is not itself a collection type. The project object
    /// is treated as a collection of its ICscClass entries. Other members of the project are not
    /// part of the sequence.
    /// </summary>
    public static IndexedCollection<Project.ICscProject, Project.ICscClass> AsEnumerable(this Project.ICscProject indexedCollection)
    {
      // ICscProject has no Count or default indexer for its classes. Its size is ClassCount, and
      // items come from the indexed property ClassByIndex. C# cannot use a named indexed property
      // with bracket syntax, so the accessor is called as get_ClassByIndex. The index is passed
      // through unchanged, so it follows whatever base that accessor expects. It is not shifted
      // here.
      return new IndexedCollection<Project.ICscProject, Project.ICscClass>(indexedCollection, () => indexedCollection.ClassCount, (index) => indexedCollection.get_ClassByIndex(index));
    }

  }
}
