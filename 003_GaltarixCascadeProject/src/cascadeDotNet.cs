/*
 * Declares COM interop interfaces through which managed code drives a native component: a
 * collection of dictionaries, single dictionaries with search and record lookup, search-result
 * lists, document nodes and node lists, structure-rule lists, document review state with its rule
 * failures, and a document set with tag-keyed caches and loaders. Each interface is ComImport with
 * a fixed Guid, so a call is bound to an existing COM object rather than to managed code, and each
 * member is an InternalCall with no managed body. Objects pass between the interfaces as interface
 * pointers: dictionaries come out of the collection by index or name, Search returns result lists,
 * a review exposes its failure list, and a training set is loaded against a project. Every string
 * crosses as a BSTR.
 */
namespace Galtarix.Cascade.Project
{
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("AEFF3F9A-C55F-4208-98AD-38E523A9F6F7")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4288))]
    public partial interface ICscDictionaries
    {
        /// <summary>
        /// SpecialName marks this as an accessor-style method, but it is declared as a plain
        /// method, so C# callers write get_ItemByIndex(i) rather than an indexer; the returned
        /// interface pointer is wrapped in a runtime callable wrapper. For ComImport interfaces the
        /// declaration order of members sets their vtable slots, so moving members here misroutes
        /// early-bound calls.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispId((int)2)]
        Galtarix.Cascade.Project.CscDictionary get_ItemByIndex(
            [System.Runtime.InteropServices.In]
            int Index);

        /// <summary>
        /// Looks up a dictionary by a name passed as a BSTR; no-match behavior is the server's, so
        /// ItemExists can be used first.
        /// </summary>
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispId((int)3)]
        Galtarix.Cascade.Project.CscDictionary get_ItemByName(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string Name);

        /// <summary>
        /// The object parameter is marshaled as a VARIANT (UnmanagedType.Struct), so whatever value
        /// the caller boxes is converted to a VARIANT and its interpretation is left to the server.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)4)]
        void Remove(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)]
            object Index);

        /// <summary>
        /// Typed counterpart of Remove for an int position, with its own DispId so late-bound
        /// callers can reach it separately.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)5)]
        void RemoveByIndex(
            [System.Runtime.InteropServices.In]
            int Index);

        /// <summary>
        /// Typed counterpart of Remove for a name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)6)]
        void RemoveByName(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string Name);

        /// <summary>
        /// Both arguments are strings, so swapping OldName and NewName still compiles and silently
        /// renames the wrong way.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)7)]
        void Rename(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string OldName, 
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string NewName);

        /// <summary>
        /// The bool return has no MarshalAs, so COM interop's default for interface methods applies
        /// and it crosses as a VARIANT_BOOL.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)9)]
        bool ItemExists(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string Name);

        /// <summary>
        /// Maps a position to its name as a BSTR, which pairs with get_ItemByName for walking the
        /// collection by index and then fetching by name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.SpecialName]
        [System.Runtime.InteropServices.DispId((int)10)]
        string get_ItemName(
            [System.Runtime.InteropServices.In]
            int Index);

        /// <summary>
        /// The DispId values in this interface are what late-bound callers dispatch on; they must
        /// match the server's type library, and changing one breaks those callers even though
        /// early-bound calls still work.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)12)]
        void Add(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.CscDictionary pNewDict);
    }

    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("95C0052A-B6AA-4ADF-8B26-1BFCD1A5BA3F")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4288))]
    public partial interface ICscDictionary
    {
        /// <summary>
        /// No arguments and no return; a failing HRESULT from the server surfaces as an exception
        /// in the caller rather than a return code.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)10)]
        void ImportDictionary();

        /// <summary>
        /// Counterpart of ImportDictionary; like it, reports failure only by exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)12)]
        void UnloadDictionary();

        /// <summary>
        /// QMode crosses as its enum's underlying integer and MaxResults as a plain int; the
        /// results arrive as a new result-list interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispId((int)13)]
        Galtarix.Cascade.Project.CscDictionaryResItems Search(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string QText, 
            [System.Runtime.InteropServices.In]
            Galtarix.Cascade.Project.CscQueryEvalMode QMode, 
            int MaxResults);

        /// <summary>
        /// Both strings are in/out BSTRs, so C# requires the caller's variables to be assigned
        /// before the call, and the server may replace either value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)14)]
        void GetRecordData(
            int RecordID, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            ref string pData1, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            ref string pData2);

        /// <summary>
        /// bExactSearch is a one-byte signed integer, not a bool, so callers pass a number and no
        /// bool marshaling applies; MinThreshold crosses as a double.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispId((int)15)]
        Galtarix.Cascade.Project.CscDictionaryResItems SearchExpanded(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string QText, 
            [System.Runtime.InteropServices.In]
            Galtarix.Cascade.Project.CscQueryEvalMode QMode, 
            int MaxResults, 
            sbyte bExactSearch, 
            double MinThreshold);
    }

    /// <summary>
    /// Result list with only Add and Remove declared; items are added as interface pointers and
    /// removed by int position.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("B2DC3C84-5361-484C-9BD5-65A077C9D1E2")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4288))]
    public interface ICscDictionaryResItems
    {
        /// <summary>
        /// Takes a result item as an interface pointer marked [In], so no changes to the reference
        /// flow back to the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)3)]
        void Add(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.CscDictionaryResItem pNewItem);

        /// <summary>
        /// Removes by int position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)4)]
        void Remove(
            [System.Runtime.InteropServices.In]
            int Index);
    }

    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("AED633E2-9E9B-4DE4-9008-E1E048ACE648")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4160))]
    public partial interface ICscDocNode
    {
        /// <summary>
        /// Returns the representation whose type name is passed as a BSTR, wrapped as an interface
        /// pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispId((int)4)]
        Galtarix.Cascade.Project.CscRepresentation GetRepresentation(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string RepTypeName);

        /// <summary>
        /// Same pattern as GetRepresentation, keyed by a result type name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispId((int)5)]
        Galtarix.Cascade.Project.CscResult GetResult(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string ResultTypeName);
    }

    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("0548A991-3FCB-458F-8B39-94D2736664C6")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4160))]
    public partial interface ICscDocNodes
    {
        /// <summary>
        /// Returns an int from the server; a failing HRESULT throws instead of coming back in this
        /// value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)3)]
        int Append(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.CscDocNode pDocNode);

        /// <summary>
        /// Takes the node first and the position second, the reverse of
        /// ICscDocStructureRules.Replace, which takes the index first.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)4)]
        void Insert(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.CscDocNode pDocNode, 
            int Index);

        /// <summary>
        /// Both positions are plain ints, so passing them in the wrong order compiles and moves the
        /// wrong node.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)5)]
        void Move(
            int FromIndex, 
            int ToIndex);

        /// <summary>
        /// Removes the node at an int position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)6)]
        void Remove(int Index);

        /// <summary>
        /// Empties the list in one call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)7)]
        void Clear();
    }

    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("1876EE31-84B9-45AA-9AF3-40436C2D80BC")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4288))]
    public partial interface ICscDocStructureRules
    {
        /// <summary>
        /// Unlike the other Add methods here, which take class types, this one takes the
        /// ICscDocStructureRule interface type.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)1)]
        void Add(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.ICscDocStructureRule pNewRule);

        /// <summary>
        /// Removes a rule by int position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)2)]
        void Remove(
            [System.Runtime.InteropServices.In]
            int Index);

        /// <summary>
        /// Index comes before the new rule, the reverse of ICscDocNodes.Insert.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)4)]
        void Replace(
            [System.Runtime.InteropServices.In]
            int Index, 
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.ICscDocStructureRule pDocStructureRule);

        /// <summary>
        /// Checks by name, while Remove and Replace work by position.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)5)]
        bool ItemExists(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string Name);

        /// <summary>
        /// Same argument order as ICscDictionaries.Rename: old name, then new name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)6)]
        void Rename(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string OldName, 
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string NewName);
    }

    /// <summary>
    /// Review state for a document. Only Confirmed can be set; the other flags are read-only from
    /// managed code.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4288))]
    [System.Runtime.InteropServices.Guid("C78CFBC9-DBFD-479C-A352-3632B82DA202")]
    public interface ICscDocumentReview
    {
        /// <summary>
        /// Read-only access to the failure list; the getter returns an interface pointer, so
        /// changes made through it act on the server's list.
        /// </summary>
        [System.Runtime.InteropServices.DispId((int)1)]
        Galtarix.Cascade.Project.ICscDocumentReviewRuleFailures RuleFailures
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            [System.Runtime.InteropServices.DispId((int)1)]
            get;
        }

        /// <summary>
        /// Getter only; the value is computed or held by the server.
        /// </summary>
        [System.Runtime.InteropServices.DispId((int)2)]
        bool IsProblem
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispId((int)2)]
            get;
        }

        /// <summary>
        /// The getter and setter share DispId 3, the usual COM pairing of a property's get and put
        /// under one dispatch id.
        /// </summary>
        [System.Runtime.InteropServices.DispId((int)3)]
        bool Confirmed
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispId((int)3)]
            get;
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispId((int)3)]
            [param: System.Runtime.InteropServices.In]
            set;
        }

        /// <summary>
        /// Read-only flag alongside Confirmed; how the two interact is decided by the server.
        /// </summary>
        [System.Runtime.InteropServices.DispId((int)4)]
        bool ConfirmAllowed
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispId((int)4)]
            get;
        }

        /// <summary>
        /// Getter only.
        /// </summary>
        [System.Runtime.InteropServices.DispId((int)5)]
        bool ForceValid
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispId((int)5)]
            get;
        }

        /// <summary>
        /// Takes a message and an AllowConfirm flag, mirroring the Description and ConfirmAllowed
        /// pair that ICscDocumentReviewRuleFailures.Add takes for a single failure.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)6)]
        void MarkDocumentAsFailed(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string ErrorMessage, 
            [System.Runtime.InteropServices.In]
            bool AllowConfirm);
    }

    /// <summary>
    /// Failure list of string descriptions with index access, Add, Remove, Count and Clear.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("2CCA974E-8A8D-44F8-AE16-F92AF709E26E")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4288))]
    public interface ICscDocumentReviewRuleFailures
    {
        /// <summary>
        /// IndexerName renames the metadata property to ItemByIndex while C# callers still write
        /// list[i], and DispId 0 makes it the default member for late-bound callers.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("ItemByIndex")]
        [System.Runtime.InteropServices.DispId(0)]
        string this[
            [System.Runtime.InteropServices.In]
            int Index]
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            [System.Runtime.InteropServices.DispId(0)]
            get;
        }

        /// <summary>
        /// Adds a description together with a per-failure ConfirmAllowed flag.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)1)]
        void Add(
            [System.Runtime.InteropServices.In]
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string Description, 
            [System.Runtime.InteropServices.In]
            bool ConfirmAllowed);

        /// <summary>
        /// Removes a failure by int position; Count bounds the positions valid for the indexer and
        /// Remove.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)2)]
        void Remove(
            [System.Runtime.InteropServices.In]
            int Index);

        /// <summary>
        /// Read-only count of failures.
        /// </summary>
        [System.Runtime.InteropServices.DispId((int)4)]
        int Count
        {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [System.Runtime.InteropServices.DispId((int)4)]
            get;
        }

        /// <summary>
        /// Removes every failure in one call.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)5)]
        void Clear();
    }

    /// <summary>
    /// This TypeLibType value, 4160, lacks the 128 bit, FNonExtensible, that the 4288 on several
    /// other interfaces here carries; both include FDispatchable and FDual.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.Guid("A8C51368-201F-451C-8CB5-FD55299449F8")]
    [System.Runtime.InteropServices.TypeLibType((System.Int16)(4160))]
    public interface ICscDocumentSet
    {
        /// <summary>
        /// Returns the cache stored under a tag name as an interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.DispId((int)2)]
        Galtarix.Cascade.Project.ICscCache GetCache(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string TagName);

        /// <summary>
        /// Stores a cache under a tag name; the tag and cache order matches GetCache's key.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)3)]
        void SetCache(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string TagName, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.ICscCache pCache);

        /// <summary>
        /// Takes only a tag name, so the default is chosen among caches referred to by tag, as
        /// SetCache stores them.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)4)]
        void SetDefaultCache(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string TagName);

        /// <summary>
        /// The "Asci" default is a C# optional parameter compiled into each calling site, so
        /// changing it here only affects callers after they are recompiled.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)5)]
        void LoadDocumentTree([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string RepTag = "Asci");

        /// <summary>
        /// Takes the project as an interface pointer, with the same compiled-in "Asci" default tag
        /// as LoadDocumentTree.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId((int)6)]
        void LoadTrainingSet(
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
            Galtarix.Cascade.Project.CscProject pProject, 
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
            string RepTag = "Asci");
    }
}
