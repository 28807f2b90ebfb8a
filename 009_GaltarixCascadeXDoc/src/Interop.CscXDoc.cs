/*
 * Declares managed wrapper classes for COM coclasses that model a document's tables, columns,
 * rows, header cells, line-item templates, text lines, themes, validation items, words and zones,
 * plus two enums. Each class carries ComImport and a Guid, so constructing one with new asks the
 * COM runtime to create that coclass. Every extern method marked InternalCall has no managed body;
 * the runtime routes the call to the matching member of the interfaces the class lists. Objects
 * pass between the classes as interface references: the table hands out header cells, row
 * collections hand out rows, and word and zone collections take words and zones.
 */
namespace Galtarix.Cascade.XDoc
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("A58859BA-164F-46E2-864E-03A28FD9A1F8")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocTableClass : ICscXDocTable, CscXDocTable
  {
    /// <summary>
    /// Each DispId must equal the dispatch id of the matching interface member, or late-bound calls
    /// reach a different member; the columns-then-rows argument order is fixed by this signature.
    /// </summary>
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void QuickCreate([In()] int Columns, [In()] int Rows);

    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Clear();

    /// <summary>
    /// SpecialName with the get_ prefix marks this as the accessor of a property indexed by page,
    /// which C# callers invoke as the method get_Top(pageIndex). Width and Height below follow the
    /// same per-page pattern.
    /// </summary>
    [DispId(4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Top([In()] int PageIndex);

    [DispId(5)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Width([In()] int PageIndex);

    [DispId(6)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Height([In()] int PageIndex);

    /// <summary>
    /// The sum comes back as the return value and its validity through the out flag, so a caller
    /// has to read both together rather than trust the double alone.
    /// </summary>
    [DispId(14)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern double GetColumnSum([In()] int ColumnIndex, [Out()] out bool bSumIsValid);

    /// <summary>
    /// Same result pair as GetColumnSum, but the column is chosen by a name marshaled as a BSTR
    /// instead of by index.
    /// </summary>
    [DispId(15)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern double GetColumnSumByName([In()] [MarshalAs(UnmanagedType.BStr)] string ColumnName, [Out()] out bool bSumIsValid);

    /// <summary>
    /// Takes no arguments and returns nothing, so its only effect is on the native table's own
    /// state.
    /// </summary>
    [DispId(17)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void InterpolateFromFirstLine();

    /// <summary>
    /// The count starts from the cell at StartRow and StartCol, so the same table can give
    /// different counts for different starting cells.
    /// </summary>
    [DispId(18)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern int GetInvalidCellCount([In()] int StartRow, [In()] int StartCol);

    /// <summary>
    /// Returns an index into the page's text lines; pairs with GetStartOfTableTextLineIndex below
    /// to bound the table's lines on one page.
    /// </summary>
    [DispId(20)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern int GetEndOfTableTextLineIndex([In()] int PageIndex);

    [DispId(23)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern int GetStartOfTableTextLineIndex([In()] int PageIndex);

    /// <summary>
    /// The new cell is returned as the CscXDocTableHeaderCell interface, which
    /// CscXDocTableHeaderCellClass below implements.
    /// </summary>
    [DispId(24)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableHeaderCell CreateHeaderCell();
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("1BCDBBB3-6BEC-49C1-BCD8-97D0CABA026D")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocTableColumnClass : ICscXDocTableColumn, CscXDocTableColumn
  {
    [DispId(6)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Top([In()] int PageIndex);

    [DispId(7)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Width([In()] int PageIndex);

    [DispId(8)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Height([In()] int PageIndex);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("6F902FEB-BA79-425F-B310-E0C92B932554")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocTableColumnsClass : ICscXDocTableColumns, CscXDocTableColumns
  {
    /// <summary>
    /// Looks a column up by a name marshaled as a BSTR; get_ItemExists below lets a caller test the
    /// name first.
    /// </summary>
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableColumn get_ItemByName([In()] [MarshalAs(UnmanagedType.BStr)] string Name);

    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern bool get_ItemExists([In()] [MarshalAs(UnmanagedType.BStr)] string Name);
  }

  /// <summary>
  /// Not declared partial, unlike most classes here; words enter through AddWord and are read back
  /// per page through get_PageWords.
  /// </summary>
  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("0E6768E6-CBC6-4088-AB79-27ECAE7E9F9D")]
  [ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTableHeaderCellClass : ICscXDocTableHeaderCell, CscXDocTableHeaderCell
  {
    [DispId(12)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void AddWord([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);

    /// <summary>
    /// The per-page result is typed as a read-only word collection, so words are added through
    /// AddWord rather than through this result.
    /// </summary>
    [DispId(15)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocReadOnlyWords get_PageWords([In()] int PageIndex);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("E41A6508-A843-4635-A985-BC91D02454FE")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocTableLineItemTemplateClass : ICscXDocTableLineItemTemplate, CscXDocTableLineItemTemplate
  {
    /// <summary>
    /// SetLineCount and GetLineCount form a pair; the Index given to IsLineOptional and
    /// SetLineOptional refers to lines within this count.
    /// </summary>
    [DispId(7)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void SetLineCount([In()] int Count);

    [DispId(8)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern int GetLineCount();

    [DispId(9)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool IsLineOptional([In()] int Index);

    [DispId(10)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void SetLineOptional([In()] int Index, [In()] bool bOptional);

    /// <summary>
    /// Needs both the table and the document it belongs to, passed as interface pointers.
    /// </summary>
    [DispId(14)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void InitFromTable([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTable pTable, [In()] [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc);

    /// <summary>
    /// Copies into another template passed in as the target, so the receiving object is the
    /// argument, not the return value.
    /// </summary>
    [DispId(22)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void CopyTo([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTableLineItemTemplate pXDocTableLineItemTemplate);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("86AD37BF-A5B2-4F13-A5FA-02E779FDF3F5")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocTableRowClass : ICscXDocTableRow, CscXDocTableRow
  {
    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Top([In()] int PageIndex);

    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Width([In()] int PageIndex);

    [DispId(4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    public virtual extern int get_Height([In()] int PageIndex);

    /// <summary>
    /// Joins the row's text using the caller's Delimiter, for example a tab or a comma, marshaled
    /// as a BSTR in both directions.
    /// </summary>
    [DispId(12)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string get_Text([In()] [MarshalAs(UnmanagedType.BStr)] string Delimiter);

    /// <summary>
    /// The argument is the source row; properties flow from it into this row.
    /// </summary>
    [DispId(15)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void CopyProps([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTableRow pAntoherRow);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("5745EF1F-4356-460E-BCF7-14C1C81B7F47")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocTableRowsClass : ICscXDocTableRows, CscXDocTableRows
  {
    /// <summary>
    /// Append and Insert return the new row, so a caller fills it in through the returned reference
    /// instead of looking it up again.
    /// </summary>
    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableRow Append();

    [DispId(4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Clear();

    [DispId(5)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Remove([In()] int Index);

    /// <summary>
    /// Move relocates one row from FromIndex to ToIndex, while Swap below exchanges two rows in
    /// place.
    /// </summary>
    [DispId(6)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Move([In()] int FromIndex, [In()] int ToIndex);

    [DispId(7)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Swap([In()] int Index1, [In()] int Index2);

    [DispId(8)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscXDocTableRow Insert([In()] int Index);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("DCC95A6B-BBD0-4629-A054-964FF5B96775")]
  [ClassInterface(ClassInterfaceType.None)]
  public class CscXDocTablesClass : ICscXDocTables, CscXDocTables
  {
    /// <summary>
    /// Removes a table by index; this class is not partial and declares only this member.
    /// </summary>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Remove([In()] int Index);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("438BD48C-1820-43CE-9991-760839F6A6C7")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocTextLinesClass : ICscXDocTextLines, CscXDocTextLines
  {
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTextLine pLine);

    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Remove([In()] int Index);

    /// <summary>
    /// The line comes first and the index second here, the reverse of CscXDocThemesClass.Insert, so
    /// arguments must follow each signature.
    /// </summary>
    [DispId(4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Insert([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTextLine pLine, [In()] int Index);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("EAA45E1C-8E2B-4AEF-8C4B-67A9484D1D9B")]
  [ClassInterface(ClassInterfaceType.None)]
  public class CscXDocThemesClass : ICscXDocThemes, CscXDocThemes
  {
    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTheme pXDocTheme);

    /// <summary>
    /// Index comes before the theme here, unlike the Insert methods on text lines and words.
    /// </summary>
    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Insert([In()] int Index, [In()] [MarshalAs(UnmanagedType.Interface)] CscXDocTheme pXDocTheme);

    [DispId(4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Remove([In()] int Index);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("C0A96995-2CFE-42FE-9AFA-3E2983BB6DCB")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocValidationItemsClass : ICscXDocValidationItems, CscXDocValidationItems
  {
    /// <summary>
    /// Returns the I-prefixed ICscXDocValidationItem interface, unlike the other collections, which
    /// return the coclass interface types.
    /// </summary>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern ICscXDocValidationItem get_ItemByIndex([In()] int Index);

    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName()]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern ICscXDocValidationItem get_ItemByName([In()] [MarshalAs(UnmanagedType.BStr)] string Name);

    /// <summary>
    /// Each item is stored together with a name, the one get_ItemByName looks up.
    /// </summary>
    [DispId(5)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Add([In()] [MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pNewItem, [In()] [MarshalAs(UnmanagedType.BStr)] string Name);

    [DispId(6)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Clear();
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("98FF10DC-0284-46DD-9E8D-66647027F0AA")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocWordsClass : ICscXDocWords, CscXDocWords
  {
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord);

    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Remove([In()] int Index);

    /// <summary>
    /// Word first, index second, the same order as CscXDocTextLinesClass.Insert.
    /// </summary>
    [DispId(4)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Insert([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocWord pWord, [In()] int Index);

    /// <summary>
    /// UnmanagedType.Struct marshals the object as a VARIANT, and the parameter is marked optional
    /// so callers may leave it out; the XML comes back as a BSTR.
    /// </summary>
    [DispId(6)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.BStr)]
    public virtual extern string SaveAsXmlString([In()] [MarshalAs(UnmanagedType.Struct)] [Optional()] object WebOutput);
  }

  [ComImport()]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [Guid("840F0445-6E48-4A6F-BEB8-81F29A1FE724")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscXDocZonesClass : ICscXDocZones, CscXDocZones
  {
    [DispId(1)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Append([In()] [MarshalAs(UnmanagedType.Interface)] CscXDocZone pZone);

    [DispId(3)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Remove([In()] int Index);
  }

  /// <summary>
  /// Values are given explicitly so they match the numbers the COM side uses.
  /// </summary>
  public enum CscXDocThemeType
  {
    CscXDocThemeTypeNormal = 0,
    CscXDocThemeTypeMeta = 1
  }

  /// <summary>
  /// Values are powers of two so they can be combined bitwise: Bold with Italic is 1 | 2 = 3. The
  /// enum has no Flags attribute, so ToString on such a combination prints the number rather than
  /// the names.
  /// </summary>
  public enum CscXDocWordFlags
  {
    /// <summary>
    /// Zero means no flag is set; test a single flag with a bitwise AND against its value, because
    /// an equality test fails once any other flag is set.
    /// </summary>
    CscXDocWFEmpty = 0,
    CscXDocWFBold = 1,
    CscXDocWFItalic = 2,
    /// <summary>
    /// These members use the XDocWF prefix rather than CscXDocWF and must be referenced by these
    /// names as they stand.
    /// </summary>
    XDocWFUnderline = 4,
    XDocWFStrikeout = 8,
    XDocWFSubscript = 16,
    XDocWFSuperscript = 32,
    XDocWFOCRSuspicious = 64
  }
}
