/*
 * Adapts count-and-indexer collection interfaces from the XDoc and Project namespaces to one
 * generic IndexedCollection wrapper, with one extension overload per collection type. Each
 * overload gives the wrapper the source collection and two delegates. One delegate returns the
 * current count and the other maps an index to an item, so the wrapper never needs the concrete
 * interface. The XDoc overloads read Count and the default indexer; the project overload reads
 * ClassCount and get_ClassByIndex instead. No state is kept here, and each call builds a fresh
 * wrapper bound to the receiver it was called on.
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
    /// The overload is chosen by the receiver's static type, so a value must be typed as one of
    /// these collection interfaces for the call to bind here. Each overload pairs a collection
    /// interface with the item interface its indexer yields, and that pairing fixes the wrapper's
    /// two type arguments.
    /// </summary>
    public static IndexedCollection<XDoc.ICscFieldStatistics, XDoc.ICscFieldStatistic> AsEnumerable(this XDoc.ICscFieldStatistics indexedCollection)
    {
      // Both lambdas capture the receiver and read it when they are invoked, not when the wrapper
      // is built. A collection holding 3 items when wrapped and 5 when later read through the
      // wrapper therefore reports 5. Nothing here checks for null: a null receiver is captured as
      // is, and the lambdas throw NullReferenceException once invoked.
      return new IndexedCollection<XDoc.ICscFieldStatistics, XDoc.ICscFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXFolderFieldStatistics, XDoc.ICscXFolderFieldStatistic> AsEnumerable(this XDoc.ICscXFolderFieldStatistics indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXFolderFieldStatistics, XDoc.ICscXFolderFieldStatistic>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXFolderFields, XDoc.ICscXFolderField> AsEnumerable(this XDoc.ICscXFolderFields indexedCollection)
    {
      // The index given to the delegate reaches the indexer unchanged, so the wrapper inherits
      // whatever index base and range checking the underlying collection applies. A request for
      // index 2 returns exactly indexedCollection[2], with no offset added here.
      return new IndexedCollection<XDoc.ICscXFolderFields, XDoc.ICscXFolderField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXFolders, XDoc.ICscXFolder> AsEnumerable(this XDoc.ICscXFolders indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXFolders, XDoc.ICscXFolder>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    public static IndexedCollection<XDoc.ICscXDocInfos, XDoc.ICscXDocInfo> AsEnumerable(this XDoc.ICscXDocInfos indexedCollection)
    {
      // Every call returns a new wrapper. Two calls on the same collection give two distinct
      // wrapper objects, and both still read the same live source through their own closures.
      return new IndexedCollection<XDoc.ICscXDocInfos, XDoc.ICscXDocInfo>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocBoxes, XDoc.ICscXDocBox> AsEnumerable(this XDoc.ICscXDocBoxes indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocBoxes, XDoc.ICscXDocBox>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocRepresentations, XDoc.ICscXDocRepresentation> AsEnumerable(this XDoc.ICscXDocRepresentations indexedCollection)
    {
      // The first constructor argument passes the source itself alongside the delegates. The
      // wrapper therefore keeps a reference to the collection object as well as to the two
      // closures that read from it.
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
    public static IndexedCollection<XDoc.ICscXDocFields, XDoc.ICscXDocField> AsEnumerable(this XDoc.ICscXDocFields indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocFields, XDoc.ICscXDocField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Sub-fields follow the same pattern as fields. Count and items both come from the one
    /// captured receiver, so a count taken from one collection is never paired with items from
    /// another.
    /// </summary>
    public static IndexedCollection<XDoc.ICscXDocSubFields, XDoc.ICscXDocSubField> AsEnumerable(this XDoc.ICscXDocSubFields indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocSubFields, XDoc.ICscXDocSubField>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocFieldAlternatives, XDoc.ICscXDocFieldAlternative> AsEnumerable(this XDoc.ICscXDocFieldAlternatives indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocFieldAlternatives, XDoc.ICscXDocFieldAlternative>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocTableRows, XDoc.ICscXDocTableRow> AsEnumerable(this XDoc.ICscXDocTableRows indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocTableRows, XDoc.ICscXDocTableRow>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    /// <summary>
    /// Pages, text lines, blocks and words below repeat the shape. Because the count is re-read on
    /// each invocation, a page collection that grows or shrinks after wrapping is seen at its
    /// current size.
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
    /// The CDoc source-file and page interfaces are wrapped the same way as the XDoc ones. The only
    /// thing this wrapping relies on is a Count property and an integer-style indexer on the
    /// receiver.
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
    public static IndexedCollection<XDoc.ICscXValues, XDoc.ICscXValue> AsEnumerable(this XDoc.ICscXValues indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXValues, XDoc.ICscXValue>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    /// <summary>
    /// Header lines and header cells, like table rows and cells above, each get their own overload.
    /// Wrapping a header line collection gives header line items, not header cells; reaching the
    /// cells needs a second call on the nested collection.
    /// </summary>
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
    public static IndexedCollection<XDoc.ICscXDocVerificationItems, XDoc.ICscXDocVerificationItem> AsEnumerable(this XDoc.ICscXDocVerificationItems indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocVerificationItems, XDoc.ICscXDocVerificationItem>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }
    public static IndexedCollection<XDoc.ICscXDocAnnotations, XDoc.ICscXDocAnnotation> AsEnumerable(this XDoc.ICscXDocAnnotations indexedCollection)
    {
      return new IndexedCollection<XDoc.ICscXDocAnnotations, XDoc.ICscXDocAnnotation>(indexedCollection, () => indexedCollection.Count, (index) => indexedCollection[index]);
    }

    /// <summary>
    /// Here the project itself acts as the collection. Its classes are counted through ClassCount
    /// and fetched by position through get_ClassByIndex, rather than through Count and an indexer
    /// as in the XDoc overloads.
    /// </summary>
    public static IndexedCollection<Project.ICscProject, Project.ICscClass> AsEnumerable(this Project.ICscProject indexedCollection)
    {
      // get_ClassByIndex is called as an ordinary method, with the index forwarded unchanged. For
      // a project whose ClassCount is 4, the count delegate returns 4 and each index request goes
      // straight to that accessor. As with the other overloads, both values are read only when the
      // delegates run.
      return new IndexedCollection<Project.ICscProject, Project.ICscClass>(indexedCollection, () => indexedCollection.ClassCount, (index) => indexedCollection.get_ClassByIndex(index));
    }

  }
}
