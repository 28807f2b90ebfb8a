/*
 * Declares .NET wrappers and enumerations for a COM type library. Each ComImport class is bound by
 * its Guid to a registered COM class. Every extern InternalCall method has no managed body: the
 * runtime forwards each call through COM to the native object. The classes pass other wrapper
 * types back and forth, such as CscXDocument, CscLocalizations and CscSQLQuery. The enumerations
 * cross the boundary as plain ints, so their numbers carry the meaning and their declaration order
 * does not.
 */
namespace Galtarix.Cascade.Project
{
    using System;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    using stdole;

    /// <summary>
    /// TypeLibType 2 marks the class as creatable, and ClassInterface 0 (None) means no class
    /// interface is generated, so callers reach members through the implemented interfaces. The
    /// ComSourceInterfaces string lists event interfaces ending in a double null. Implementing
    /// _ICscProjectLicensingEvents_Event is what lets managed code attach handlers to the native
    /// events.
    /// </summary>
    [Guid("54EC96B2-0B68-492C-8B7B-40CE46F68EA8"), TypeLibType((short) 2), ComImport, ComSourceInterfaces("Galtarix.Cascade.Project._ICscProjectLicensingEvents\0\0"), ClassInterface((short) 0)]
    public class CscProjectLicensingClass : ICscProjectLicensing, CscProjectLicensing, _ICscProjectLicensingEvents_Event
    {
        /// <summary>
        /// All three strings go in one direction only, as BSTRs. CheckSum is passed as a plain int
        /// next to them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        public virtual extern void ActivateLicense([In, MarshalAs(UnmanagedType.BStr)] string CompanyName, [In, MarshalAs(UnmanagedType.BStr)] string DeveloperName, [In, MarshalAs(UnmanagedType.BStr)] string ExpirationDate, [In] int CheckSum);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Disconnect();
        /// <summary>
        /// TypeLibFunc 0x40 is the hidden flag, so type-library browsers do not show this method,
        /// but it stays callable. It takes three separate counts in one call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10), TypeLibFunc((short) 0x40)]
        public virtual extern void SetLicenseWarningThreshold([In] int OCRLicenses, [In] int ClassificationLicenses, [In] int ExtractionLicenses);
        /// <summary>
        /// Sets a single threshold for the volume given by VolumeID, unlike the three-count method
        /// above.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13)]
        public virtual extern void SetVolumeLicenseWarningThreshold([In] int VolumeID, [In] int Licenses);
    }

    /// <summary>
    /// The values are listed in descending order. default(CscProjectWarningType) is 0, which is
    /// CscProjectWarningUpgrade, not the first member declared.
    /// </summary>
    public enum CscProjectWarningType
    {
        CscProjectLoadErrors = 2,
        CscProjectWarningMisc = 1,
        CscProjectWarningUpgrade = 0
    }

    /// <summary>
    /// Zero, and so the default of an unassigned field, is CscEvalMatchBoth.
    /// </summary>
    public enum CscQueryEvalMode
    {
        CscEvalMatchBoth = 0,
        CscEvalMatchQuery = 1,
        CscEvalMatchRecord = 2
    }

    /// <summary>
    /// The values run from 0 to 4 without gaps, but they are declared out of order. The default is
    /// CscWeightEvalUniform = 0.
    /// </summary>
    public enum CscQueryWeighEval
    {
        CscWeightEvalDatabase = 4,
        CscWeightEvalSlen = 1,
        CscWeightEvalSlenFreq = 2,
        CscWeightEvalUniform = 0,
        CscWeightEvalUserDef = 3
    }

    /// <summary>
    /// Declared out of numeric order; 0 and therefore the default is CscReferenceDateToday.
    /// </summary>
    public enum CscReferenceDateType
    {
        CscReferenceDateFixDate = 1,
        CscReferenceDateToday = 0
    }

    /// <summary>
    /// Same creatable, no-class-interface pattern as the licensing class. It has no event source.
    /// </summary>
    [ClassInterface((short) 0), TypeLibType((short) 2), ComImport, Guid("1C4B501D-46BD-43B2-AE49-4798140BDDAF")]
    public class CscRegExpValidationClass : ICscRegExpValidation, CscRegExpValidation
    {
        /// <summary>
        /// The bool result and the out BSTR ErrDescription both come back from the native call, so
        /// callers read the description together with the result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        public virtual extern bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Validates a collection of items against a whole CscXDocument, where the single-field
        /// version gets only one item.
        /// </summary>
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// Mirrors ValidateMultipleFields but takes a CscXFolder in place of a document.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        /// <summary>
        /// The hidden dummy10 to dummy20 methods hold DispIds 10 to 20 in sequence; in hex, 0x10 to
        /// 0x13 are 16 to 19. They take no arguments.
        /// </summary>
        [DispId(10), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy10();
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40)]
        public virtual extern void dummy11();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(12)]
        public virtual extern void dummy12();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(13), TypeLibFunc((short) 0x40)]
        public virtual extern void dummy13();
        [DispId(14), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40)]
        public virtual extern void dummy14();
        [TypeLibFunc((short) 0x40), DispId(15), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy15();
        [DispId(0x10), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40)]
        public virtual extern void dummy16();
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(0x11)]
        public virtual extern void dummy17();
        [DispId(0x12), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy18();
        [DispId(0x13), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy19();
        [TypeLibFunc((short) 0x40), DispId(20), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void dummy20();
    }

    [TypeLibType((short) 2), Guid("2126DF9E-C546-49E8-9F5B-4F44B05BF204"), ComImport, ClassInterface((short) 0)]
    public class CscRegExpsClass : ICscRegExps, CscRegExps
    {
        /// <summary>
        /// Removes by integer position, while Add takes the expression text as a BSTR.
        /// </summary>
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.BStr)] string NewRegExp);
    }

    /// <summary>
    /// eDBAny = 0xff contains both other values as bits: 0xff &amp; 1 = 1 and 0xff &amp; 2 = 2.
    /// </summary>
    public enum CscRemoteFuzzyDBMode
    {
        eDBAny = 0xff,
        eDBExtraction = 2,
        eDBValidation = 1
    }

    [TypeLibType((short) 2), Guid("91A6C2D3-0ADA-44D7-A647-884E115865D5"), ComImport, ClassInterface((short) 0)]
    public class CscRepresentationsClass : ICscRepresentations, CscRepresentations
    {
        /// <summary>
        /// Append takes a representation object. Remove, by contrast, is keyed by the RepTypeName
        /// string.
        /// </summary>
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Append([MarshalAs(UnmanagedType.Interface)] CscRepresentation pRepresentation);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Remove([MarshalAs(UnmanagedType.BStr)] string RepTypeName);
        /// <summary>
        /// SpecialName marks get_ItemByIndex as the getter of an indexed property ItemByIndex,
        /// exposed here as a plain method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscRepresentation get_ItemByIndex(int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        public virtual extern void Clear();
    }

    [ClassInterface((short) 0), Guid("55F4EC30-0AFC-4C30-B3AB-00B1E67662CD"), ComImport, TypeLibType((short) 2)]
    public class CscResourcesClass : ICscResources, CscResources
    {
        /// <summary>
        /// DispId 0 makes GetString the default member for late-bound callers. Key is marshalled as
        /// a VARIANT (UnmanagedType.Struct), so it accepts more than one type.
        /// </summary>
        [DispId(0), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetString([MarshalAs(UnmanagedType.Struct)] object Key);
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(1)]
        public virtual extern void Clear();
        [DispId(3), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.BStr)] string Key, [In, MarshalAs(UnmanagedType.BStr)] string Default);
        /// <summary>
        /// Index-based accessors for keys and strings, plus a string lookup by key at DispId 7.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(5)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_KeyByIndex([In] int Index);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_StringByIndex([In] int Index);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall), SpecialName]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string get_StringByKey([In, MarshalAs(UnmanagedType.BStr)] string Key);
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocalizations GetStringLocalizations([In] int Index);
        /// <summary>
        /// A separate hidden DispId from GetStringLocalizations. Both take the same Index and
        /// return CscLocalizations.
        /// </summary>
        [DispId(9), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscLocalizations GetStringLocalizationsClone([In] int Index);
        [DispId(10), TypeLibFunc((short) 0x40), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetStringLocalizations([In] int Index, [In, MarshalAs(UnmanagedType.Interface)] CscLocalizations pLocalizations);
        /// <summary>
        /// A hidden get/set pair that moves one int value across the COM boundary.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40), DispId(11)]
        public virtual extern int GetFoxStringResources();
        [TypeLibFunc((short) 0x40), DispId(12), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetFoxStringResources([In] int pFoxStringResources);
    }

    [ClassInterface((short) 0), TypeLibType((short) 2), ComImport, Guid("138C0611-9D0C-440E-BC48-6C09EF389ED8")]
    public class CscResultClass : ICscResult, CscResult
    {
        /// <summary>
        /// The getter and setter share DispId 0x67 because they are the get and put halves of one
        /// indexed property. A mismatched DispId would split them.
        /// </summary>
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x67)]
        public virtual extern float get_BestConfidence(int Index);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x67)]
        public virtual extern void set_BestConfidence(int Index, [In] float pConfidence);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x68)]
        public virtual extern int get_BestClassId(int Index);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x69)]
        public virtual extern void Initialize([In] int ClassCount);
        /// <summary>
        /// Reads the type per ClassID, whereas the Best and Final accessors take an Index.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6a)]
        public virtual extern CscResultType get_ResultType([In] int ClassID);
        [DispId(0x6b), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SetResultItem([In] int ClassID, [In] float Confidence, [In] CscResultType ResultType);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(0x6d)]
        public virtual extern int get_FinalClassId([In] int Index);
        [MethodImpl(MethodImplOptions.InternalCall), SpecialName, DispId(110)]
        public virtual extern CscResultType get_BestResultType([In] int Index);
        /// <summary>
        /// PageType uses CscResultType, so the page bits such as CscResultTypeFirstPage are passed
        /// in that parameter.
        /// </summary>
        [DispId(0x6f), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern float GetPageLevelConfidence([In] int ClassID, [In] CscResultType PageType);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x70)]
        public virtual extern void SetPageLevelConfidence([In] int ClassID, [In] CscResultType PageType, [In] float Confidence);
        [DispId(0x71), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitializeAsPageResult();
    }

    /// <summary>
    /// TypeLibType 0x10 is the hidden flag for types, so type-library browsers do not list this
    /// enum.
    /// </summary>
    [TypeLibType((short) 0x10)]
    public enum CscResultCombination
    {
        CscResCombMaxValue = 0,
        CscResCombAvgValue = 1
    }

    public enum CscResultMatrixExceptionStatus
    {
        /// <summary>
        /// None is -1, outside the positive range of the other two. The gap at 0 means
        /// default(CscResultMatrixExceptionStatus) names no member.
        /// </summary>
        CscResultMatrixExceptionNone = -1,
        CscResultMatrixExceptionUnclassified = 2,
        CscResultMatrixExceptionValid = 1
    }

    [Guid("D8F15F3C-9C68-4E14-90EB-834AB6CF50D3"), ClassInterface((short) 0), TypeLibType((short) 2), ComImport]
    public class CscResultMatrixExceptionsClass : ICscResultMatrixExceptions, CscResultMatrixExceptions
    {
        /// <summary>
        /// Looks up one exception by a pair of class ids, destination then source. Removal works
        /// either by list position or by a single ClassID.
        /// </summary>
        [DispId(1), SpecialName, MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscResultMatrixException get_Item([In] int DestinationClassID, [In] int SourceClassID);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Add([In, MarshalAs(UnmanagedType.Interface)] CscResultMatrixException pNewResultMatrixException);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByIndex([In] int Index);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void RemoveByClassId([In] int ClassID);
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
    }

    /// <summary>
    /// After CscResultTypeUnknown = 0, each member occupies its own bit, so values combine without
    /// collision. For example, FirstPage | LastPage = 0x5000, and masking with 0x1000 recovers
    /// FirstPage.
    /// </summary>
    public enum CscResultType
    {
        CscResultTypeUnknown = 0,
        CscResultTypeFinalResult = 1,
        CscResultTypeWeighted = 2,
        CscResultTypeLocalNo = 4,
        CscResultTypeLocalYes = 8,
        CscResultTypeLocalValid = 0x10,
        CscResultTypeRedirected = 0x20,
        CscResultTypeDefault = 0x40,
        CscResultTypePropagatedNo = 0x80,
        CscResultTypeSubtree = 0x100,
        CscResultTypeParentRepChilds = 0x200,
        CscResultTypeChildOverrulesParent = 0x400,
        CscResultTypeReclassification = 0x800,
        CscResultTypeFirstPage = 0x1000,
        CscResultTypeMiddlePage = 0x2000,
        CscResultTypeLastPage = 0x4000
    }

    /// <summary>
    /// CscImgRotation90Right is 1 and 90Left is 2, so the numeric order differs from the
    /// declaration order.
    /// </summary>
    public enum CscRotationInfo
    {
        CscImgRotation0 = 0,
        CscImgRotation90Left = 2,
        CscImgRotation90Right = 1,
        CscImgRotation180 = 3
    }

    /// <summary>
    /// The values are consecutive from 0 to 4 in declaration order.
    /// </summary>
    public enum CscRoundingMode
    {
        CscRoundingMode001 = 0,
        CscRoundingMode005 = 1,
        CscRoundingMode010 = 2,
        CscRoundingMode050 = 3,
        CscRoundingMode100 = 4
    }

    public enum CscSQLCNType
    {
        CscMSSQL = 0,
        CscODBC = 1,
        CscOracle = 2
    }

    /// <summary>
    /// DefaultMember and DispId 0 both make ItemByName the default member, so late-bound indexing
    /// by a name string reaches it.
    /// </summary>
    [Guid("49DF7A80-21C9-4DD4-87AE-610EC31A63CA"), TypeLibType((short) 2), ComImport, ClassInterface((short) 0), DefaultMember("ItemByName")]
    public class CscSQLCellsClass : ICscSQLCells, CscSQLCells
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLCell ItemByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLCell ItemByIndex([In] int Index);
    }

    /// <summary>
    /// Fields can be reached by name or by index. CreateQuery returns a new CscSQLQuery wrapper
    /// from the native side.
    /// </summary>
    [Guid("6D390D1E-022F-41E5-BE9E-5A2F7F0820E3"), ComImport, ClassInterface((short) 0), TypeLibType((short) 2)]
    public class CscSQLDataTableClass : ICscSQLDataTable, CscSQLDataTable
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLTableField FieldByName([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLTableField FieldByIndex([In] int Index);
        /// <summary>
        /// FieldCount is a method call, not a property, so each read crosses into COM.
        /// </summary>
        [DispId(6), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int FieldCount();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern CscSQLQuery CreateQuery();
    }

    /// <summary>
    /// CscSQLUnkown is -1 and CscSQLString is 0, so default(CscSQLFieldType) is CscSQLString, not
    /// the unknown value.
    /// </summary>
    public enum CscSQLFieldType
    {
        CscSQLBool = 2,
        CscSQLDate = 1,
        CscSQLNumeric = 3,
        CscSQLString = 0,
        CscSQLUnkown = -1
    }
}
