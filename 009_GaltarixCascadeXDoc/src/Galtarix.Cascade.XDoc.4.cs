/*
 * Declares managed bindings for a set of COM interfaces so that .NET code can call document,
 * paragraph, phrase, representation, subfield and table objects owned by a COM component. Every
 * interface is marked ComImport, so the runtime never implements it: callers get an object from
 * COM, cast it to one of these types, and each call travels through a runtime callable wrapper.
 * The wrapper finds the member by interface Guid, slot order and DispId. Strings cross as BSTRs
 * and object arguments and results as COM interface pointers, so the interfaces hand each other's
 * objects back and forth. No state is kept here; all of it lives in the COM objects.
 */
namespace Galtarix.Cascade.XDoc {
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Calls are bound by declaration order and by DispId, so adding, removing or reordering
    /// members breaks the binding: a call then reaches the wrong native entry. Changing the Guid
    /// makes the interface query on the COM object fail.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("E25A9317-1AE5-4012-A8BB-9C1B8B38D87E")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscXDocParagraphs {
        
        /// <summary>
        /// The paragraph is marshalled as an interface pointer, so the callee receives a reference
        /// to the same COM object rather than a copy of its data.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Append([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocParagraph pParagraph);
        
        /// <summary>
        /// Only an integer position crosses the boundary; the accepted range and how later items
        /// shift after removal are decided by the COM object, not by this declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void Remove([In()] int Index);
        
        /// <summary>
        /// Here the paragraph comes first and the position second, the opposite order to
        /// ICscXDocPhrases.Insert, so check the order when moving code between the two collections.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Insert([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocParagraph pParagraph, [In()] int Index);
    }
    
    /// <summary>
    /// Follows the same binding rules as the paragraph collection: the Guid, member order and each
    /// DispId must match what the COM object publishes.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("7081A07D-6839-4393-83B1-6F3BA803C313")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscXDocPhrases {
        
        /// <summary>
        /// The phrase is passed as a COM interface pointer; the collection receives a reference to
        /// that object, not a copy.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Append([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocPhrase pXDocPhrase);
        
        /// <summary>
        /// The position comes before the phrase here, the reverse of the paragraph collection's
        /// Insert.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void Insert([In()] int Index, [In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocPhrase pXDocPhrase);
        
        /// <summary>
        /// Removal is by integer position only; no overload removes by object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void Remove([In()] int Index);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("CC0AC735-419F-4C47-9C0B-7972D67F4231")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocRepresentation {
        
        /// <summary>
        /// DispIds in this interface jump from 2 to 8, 9, 16 and beyond. Each id must equal the one
        /// the COM type publishes, so the gaps must not be closed by renumbering.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void AnalyzeLines();
        
        /// <summary>
        /// Takes and returns nothing; any effect happens only inside the COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void SortTextLines();
        
        /// <summary>
        /// The distance is passed as a plain 32-bit integer. Its unit and accepted range are not
        /// checked on the managed side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void AnalyzeBlocks([In()] int BlockDistance);
        
        /// <summary>
        /// Combiners crosses as a BSTR, and UseLines is marshalled as a COM VARIANT_BOOL, the
        /// default for bool in COM interface methods.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        void AnalyzeWordGroups([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Combiners, [In()] bool UseLines);
        
        /// <summary>
        /// The rectangle is given as four integers plus a page index. The result comes back as a
        /// new runtime callable wrapper around the collection the COM object returns.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocParagraphs GetParagraphsInRect([In()] int PageIndex, [In()] int Left, [In()] int Top, [In()] int Width, [In()] int Height);
        
        /// <summary>
        /// The detection settings go in as one interface pointer rather than separate values, so
        /// every tuning option travels on that object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        void AnalyzeParagraphs([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscParagraphDetectionParams pParagraphDetectionParams);
        
        /// <summary>
        /// The new table is returned as a wrapped interface pointer; only the column count is fixed
        /// at creation.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocTable AddNewTable([In()] int numberOfColumns);
        
        /// <summary>
        /// The position argument precedes the column count; AddNewTable takes the same count
        /// without a position.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocTable InsertNewTable([In()] int Index, [In()] int numberOfColumns);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("59BA05E7-B810-44AC-A0B4-20906AB078DF")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocRepresentations {
        
        /// <summary>
        /// The name crosses as a BSTR and the created representation comes back as a wrapped COM
        /// object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocRepresentation Create([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Removal here is by position, while lookup below is by name, so a caller holding only a
        /// name needs the position from elsewhere.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void Remove([In()] int Index);
        
        /// <summary>
        /// The get_ prefix marks a property getter that takes an argument. C# cannot declare a
        /// named property with parameters, so it appears as an ordinary method.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocRepresentation get_ItemByName([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Takes only a string of separation characters and returns nothing; any representation it
        /// produces must be read back through the collection.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void CreateFromPDF([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string SeparationCharacters);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("2F28534A-3413-49A2-AB6C-448CF68DEFE7")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocSubFields {
        
        /// <summary>
        /// A getter with an argument exposed as a method, as with the representation collection's
        /// lookup by name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocSubField get_ItemByName(
                    [In()]
                    [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
                    string Name);
        
        /// <summary>
        /// Creation is keyed by a BSTR name and returns the new subfield wrapped for managed use.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocSubField Create([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Unlike lookup and creation, removal is by integer position rather than by name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void Remove([In()] int Index);
        
        /// <summary>
        /// The result is a bool marshalled as VARIANT_BOOL, and the name crosses as a BSTR.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        bool get_Exists(
                    [In()]
                    [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
                    string Name);
        
        /// <summary>
        /// Takes no arguments and returns nothing; the whole effect stays in the COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void Clear();
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("FFE9940D-6A2A-48A7-AAB8-6C494C57086A")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocSubField {
        
        /// <summary>
        /// The destination subfield is an argument, so the caller must create it first, for example
        /// through the subfield collection's Create.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        void CopyTo([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocSubField pXDocSubField);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("DC4E4DCF-F0A4-4C84-92B8-48F3C7212504")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTable {
        
        /// <summary>
        /// Columns comes before Rows; both are plain integers with no range check on the managed
        /// side.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void QuickCreate([In()] int Columns, [In()] int Rows);
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Clear();
        
        /// <summary>
        /// Geometry is asked for one page at a time, so a table spanning pages reports a separate
        /// top, width and height for each page index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        int get_Top([In()] int PageIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        int get_Width([In()] int PageIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        int get_Height([In()] int PageIndex);
        
        /// <summary>
        /// Two values come back: the double as the return value and a flag through the out
        /// parameter, which the runtime passes by reference. Callers must declare a bool to receive
        /// it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        double GetColumnSum([In()] int ColumnIndex, out bool bSumIsValid);
        
        /// <summary>
        /// Same shape as GetColumnSum, but the column is found by a BSTR name instead of an index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        double GetColumnSumByName([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ColumnName, out bool bSumIsValid);
        
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        void InterpolateFromFirstLine();
        
        /// <summary>
        /// Takes a starting row and column and returns a count as a 32-bit integer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        int GetInvalidCellCount([In()] int StartRow, [In()] int StartCol);
        
        /// <summary>
        /// Both the end and the start text-line indices are asked per page, like the table
        /// geometry.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        int GetEndOfTableTextLineIndex([In()] int PageIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        int GetStartOfTableTextLineIndex([In()] int PageIndex);
        
        /// <summary>
        /// Takes no arguments and returns the new header cell wrapped as a COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocTableHeaderCell CreateHeaderCell();
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("8A0A1932-A799-4AF9-8577-52688A3E4E91")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableCell {
        
        /// <summary>
        /// The word is passed as an interface pointer, so the cell receives a reference to that
        /// word object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void AddWordData([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocWord pWord);
        
        /// <summary>
        /// The target cell is an argument and must already exist before the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        void CopyTo([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocTableCell pXDocTableCell);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("D31B87E4-7830-44FA-8C91-4254DA9EF7FE")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableCellTemplate {
        
        /// <summary>
        /// The cell text is passed only as a BSTR; the call returns nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void CalcCellType([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string CellText);
        
        /// <summary>
        /// As with the other CopyTo methods, the destination is supplied by the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        void CopyTo([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocTableCellTemplate pXDocTableCellTemplate);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("9672F7F8-6AA4-4DB0-B44A-44CF5840213E")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableCellTemplates {
        
        /// <summary>
        /// Appends an existing template object passed by interface pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void Append([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocTableCellTemplate pCell);
        
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void Clear();
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void Remove([In()] int Index);
        
        /// <summary>
        /// GCID is a 32-bit integer key. Both this check and the lookup below use it, while Remove
        /// uses a position.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        bool ItemExists([In()] int GCID);
        
        /// <summary>
        /// A getter with an argument, exposed as a method keyed by GCID.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocTableCellTemplate get_ItemByGCID([In()] int GCID);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("5DD107A7-EC05-42E3-A53C-5C9EFF7510CD")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableCells {
        
        /// <summary>
        /// Lookup by BSTR name returning the cell wrapped as a COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocTableCell get_ItemByName([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("6AF91785-38F7-42AC-950B-A3647C23665D")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableColumn {
        
        /// <summary>
        /// Like the table and row, a column reports its geometry per page index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        int get_Top([In()] int PageIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        int get_Width([In()] int PageIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        int get_Height([In()] int PageIndex);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("70EB3BAA-B4A3-4981-9704-1F142127FA7C")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableColumns {
        
        /// <summary>
        /// A getter taking a name, exposed as a method because C# has no named properties with
        /// parameters.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocTableColumn get_ItemByName([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Returns a VARIANT_BOOL-marshalled bool for the given name.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        bool get_ItemExists([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
    }
    
    /// <summary>
    /// Not declared partial, so these two members are the interface's whole definition, and their
    /// order fixes their slots.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("49E0D0EA-CF94-4174-99FF-3567B0BB6C17")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public interface ICscXDocTableHeaderCell {
        
        /// <summary>
        /// The word goes in as an interface pointer and the call returns nothing.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void AddWord([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocWord pWord);
        
        /// <summary>
        /// Returns a per-page word collection as a wrapped interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.XDoc.CscXDocReadOnlyWords get_PageWords([In()] int PageIndex);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("E4F83B45-2A64-4D66-8BD7-B09A45787C48")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableLineItemTemplate {
        
        /// <summary>
        /// SetLineCount and GetLineCount form a pair through separate DispIds 7 and 8 rather than
        /// one COM property.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void SetLineCount([In()] int Count);
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        int GetLineCount();
        
        /// <summary>
        /// The index is an int and the answer a VARIANT_BOOL-marshalled bool; SetLineOptional
        /// writes the same per-line flag.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        bool IsLineOptional([In()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void SetLineOptional([In()] int Index, [In()] bool bOptional);
        
        /// <summary>
        /// Takes both a table and a document object, so the caller must already hold both wrappers.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        void InitFromTable([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocTable pTable, [In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocument pXDoc);
        
        /// <summary>
        /// The destination template is passed in by the caller.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        void CopyTo([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocTableLineItemTemplate pXDocTableLineItemTemplate);
    }
    
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("8BA04A2D-B628-41FC-80A0-038722D7477C")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial interface ICscXDocTableRow {
        
        /// <summary>
        /// Row geometry is, again, per page index.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int get_Top([In()] int PageIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        int get_Width([In()] int PageIndex);
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        int get_Height([In()] int PageIndex);
        
        /// <summary>
        /// The delimiter and the result both cross as BSTRs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        [return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_Text([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Delimiter);
        
        /// <summary>
        /// Takes another row by interface pointer and returns nothing; the parameter name
        /// pAntoherRow is kept as declared.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        void CopyProps([In()] [MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.XDoc.CscXDocTableRow pAntoherRow);
    }
}
