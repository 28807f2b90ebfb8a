/*
 * Wraps each Project-namespace collection that has a Count and an int indexer in an
 * IndexedCollection, with one overload per collection type. Every overload passes the same three
 * things to the IndexedCollection constructor: the collection, a lambda that returns its Count,
 * and a lambda that returns the item at an index. Both lambdas capture the parameter and read it
 * only when they are invoked, so each call sees the collection as it is at that moment. All types
 * carry the Project prefix because the XDoc namespace is imported too.
 */
using System;
using System.Linq;

using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Extensions
{
  public static partial class IndexedCollectionExtensions
  {
    /// <summary>
    /// These are the Project counterparts of the XDoc overloads above. They are separate because
    /// the Project interfaces are distinct types, even where their names match. The XDoc overloads
    /// do not accept a Project collection. The item type always comes from the same namespace as
    /// the collection type.
    /// </summary>
    public static IndexedCollection<Project.ICscFieldStatistics, Project.ICscFieldStatistic> AsEnumerable(this Project.ICscFieldStatistics indexedCollection)
    {
      // AsEnumerable itself dereferences nothing: a null collection is passed on as it stands, and
      // the lambdas only touch it when the wrapper calls them. The index given to the item lambda
      // goes to the collection's indexer unchanged, so the collection's own index base and range
      // checks apply.
      return new IndexedCollection<Project.ICscFieldStatistics, Project.ICscFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Folder-level statistics are a different type from the document-level ICscFieldStatistics
    /// above, so they need their own overload; the compiler picks between the two by the static
    /// type of the receiver.
    /// </summary>
    public static IndexedCollection<Project.ICscXFolderFieldStatistics, Project.ICscXFolderFieldStatistic> AsEnumerable(this Project.ICscXFolderFieldStatistics indexedCollection)
    {
      return new IndexedCollection<Project.ICscXFolderFieldStatistics, Project.ICscXFolderFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Folder fields and document fields (ICscXDocFields further down) are distinct types with
    /// distinct item types, so a receiver typed as one never binds to the other's overload.
    /// </summary>
    public static IndexedCollection<Project.ICscXFolderFields, Project.ICscXFolderField> AsEnumerable(this Project.ICscXFolderFields indexedCollection)
    {
      return new IndexedCollection<Project.ICscXFolderFields, Project.ICscXFolderField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXFolders, Project.ICscXFolder> AsEnumerable(this Project.ICscXFolders indexedCollection)
    {
      // Count is read through the lambda on each call and is not cached here: if the folders'
      // Count goes from 3 to 4 between two calls, the count lambda returns 3 and then 4.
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
      // The Project prefix resolves to the Galtarix.Cascade.Project namespace from inside
      // Galtarix.Cascade.Extensions; a bare type name would be ambiguous wherever the
      // also-imported XDoc namespace declares the same name.
      return new IndexedCollection<Project.ICscXDocRepresentations, Project.ICscXDocRepresentation>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocTableColumns, Project.ICscXDocTableColumn> AsEnumerable(this Project.ICscXDocTableColumns indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableColumns, Project.ICscXDocTableColumn>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Columns, cells and rows of a table each have their own collection type, so each needs its
    /// own overload; the body follows the same pattern with only the type arguments changed.
    /// </summary>
    public static IndexedCollection<Project.ICscXDocTableCells, Project.ICscXDocTableCell> AsEnumerable(this Project.ICscXDocTableCells indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocTableCells, Project.ICscXDocTableCell>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocFields, Project.ICscXDocField> AsEnumerable(this Project.ICscXDocFields indexedCollection)
    {
      // Document fields and subfields (next overload) are separate collection types; wrapping the
      // fields does not wrap any subfields, which need their own AsEnumerable call.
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
      // Pages are wrapped without any translation between page numbers and indexes: index i goes
      // straight to indexedCollection[i].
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
      // Zones and anchor zones (next overload) are separate collection types with separate item
      // types, so each has its own wrapper.
      return new IndexedCollection<Project.ICscXDocZones, Project.ICscXDocZone>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<Project.ICscXDocAnchorZones, Project.ICscXDocAnchorZone> AsEnumerable(this Project.ICscXDocAnchorZones indexedCollection)
    {
      return new IndexedCollection<Project.ICscXDocAnchorZones, Project.ICscXDocAnchorZone>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// The CDoc source files and pages are wrapped the same way as the XDoc collections; the
    /// ICscCDoc prefix changes only the type arguments, not the count or index handling.
    /// </summary>
    public static IndexedCollection<Project.ICscCDocSourceFiles, Project.ICscCDocSourceFile> AsEnumerable(this Project.ICscCDocSourceFiles indexedCollection)
    {
      return new IndexedCollection<Project.ICscCDocSourceFiles, Project.ICscCDocSourceFile>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// CDoc pages and XDoc pages (ICscXDocPages above) are distinct collection types, so a receiver
    /// typed as one binds only to its own overload.
    /// </summary>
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
    /// <summary>
    /// Like every overload here, this one creates a new wrapper and two new lambdas per call, so
    /// two calls on the same collection give two separate wrapper objects.
    /// </summary>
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
      // Header lines, header cells and cell templates complete the table overloads; each one
      // delegates Count and the indexer straight to the wrapped collection.
      return new IndexedCollection<Project.ICscXDocTableCellTemplates, Project.ICscXDocTableCellTemplate>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// This is the Project version of the annotation wrapper. It is the last overload that wraps a
    /// collection with Count and a default indexer.
    /// </summary>
    public static IndexedCollection<Project.ICscXDocAnnotations, Project.ICscXDocAnnotation> AsEnumerable(this Project.ICscXDocAnnotations indexedCollection)
    {
      // The collection is also handed to the wrapper as its first argument, so the wrapper holds
      // the original object as well as the two accessors built over it.
      return new IndexedCollection<Project.ICscXDocAnnotations, Project.ICscXDocAnnotation>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
  }
}
