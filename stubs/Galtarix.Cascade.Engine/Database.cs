// Stand-in for the native document engine (see EngineObject.cs): a database's settings copied from another database
// (the settings dialogs edit a copy and copy it back on OK), the names and types of its fields, as set one by one, its
// substitution pairs as added, and its credentials (empty until set); a dictionary's credentials likewise.
namespace Galtarix.Cascade.Engine
{
    internal partial class CscDatabaseClass
    {
        /// <summary>Takes the other database's settings (values, indexed values); objects it holds are shared.</summary>
        public override void ShallowCopy(Galtarix.Cascade.Project.CscDatabase Source)
        {
            var source = As<EngineObject>(Source);
            if (source == null || source == this) return;
            Values.Clear();
            foreach (var pair in source.Values) Values[pair.Key] = pair.Value;
            IndexedValues.Clear();
            foreach (var pair in source.IndexedValues) IndexedValues[pair.Key] = pair.Value;
        }

        /// <summary>A database has credentials for its import source from the start (no user: the file is read as it is).</summary>
        public override Galtarix.Cascade.Project.CscNetworkCredential Credentials
        {
            get { return Child<Galtarix.Cascade.Project.CscNetworkCredential>("Credentials", () => new CscNetworkCredentialClass()); }
            set { Set("Credentials", value); }
        }

        public override string FieldName(int Index) => GetIndexed<string>("FieldName", new object[] { Index });

        /// <summary>A substitution pair, as AddSubstitutionPair stored it (or UpdateSubstitutionPair changed it).</summary>
        public override void GetSubstitutionPair(int Index, ref string pSearchText, out string pReplaceText)
        {
            var pair = Call<object[]>("GetSubstitutionPair", new object[] { Index });
            pSearchText = (string)pair[0];
            pReplaceText = (string)pair[1];
        }

        public override void UpdateSubstitutionPair(int Index, string SearchText, string ReplaceText) =>
            Call("SetSubstitutionPairByIndex", new object[] { Index, new object[] { SearchText, ReplaceText } });

        public override bool FieldIsUsedForFiltering(int Index) => GetIndexed<bool>("FieldIsUsedForFiltering", new object[] { Index });

        public override Galtarix.Cascade.Project.CscDatabaseFieldType FieldType(int Index) => GetIndexed<Galtarix.Cascade.Project.CscDatabaseFieldType>("FieldType", new object[] { Index });
    }

    internal partial class CscAssociativeSearchDatabaseClass
    {
        public override bool ColumnIsSearchField(int Index) => GetIndexed<bool>("ColumnIsSearchField", new object[] { Index });

        public override bool ColumnIsFilterField(int Index) => GetIndexed<bool>("ColumnIsFilterField", new object[] { Index });
    }

    internal partial class CscDictionaryClass
    {
        /// <summary>A dictionary has credentials for its import file from the start, as a database has.</summary>
        public override Galtarix.Cascade.Project.CscNetworkCredential Credentials
        {
            get { return Child<Galtarix.Cascade.Project.CscNetworkCredential>("Credentials", () => new CscNetworkCredentialClass()); }
            set { Set("Credentials", value); }
        }
    }
}
