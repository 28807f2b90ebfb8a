// Stand-in for the native document engine (see EngineObject.cs): the members that the suite's code calls late-bound
// and the wrappers now declare (061/009/022 CallerMembers.cs), where a kept value is not the whole answer. The
// project's settings are kept as set and saved with it (the generated members do that); what a member's name says it
// gives is answered from the stand-in's own data: the highest class ID, the classes below a class, the folder chain
// (folders by name, a child folder made, renamed and deleted, levels), a document's class and parent, a representation
// by its tag, a rule's validation methods and dependent fields, a field definition's column formatting and reread
// profiles, a remote database's hosts, a document's text and pages, a profile copied into a collection, the project's
// use of licensed features (as the capture suite's licence helper, 108 LicenseHelper, reads them from a project). The
// settings that the settings dialogs cannot show empty start as those dialogs offer them. Licensing itself,
// classification, training and server checks are the engine's: they give no result.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Galtarix.Cascade.Project;
using MemphisForms = Galtarix.Memphis.Forms;
using MemphisFR = Galtarix.Memphis.FR;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscProjectClass
    {
        /// <summary>A new project holds an amount formatter and a date formatter, its default formatters (which a new
        /// invoice project sets up, and which the formatting settings page offers as the defaults); so does a cleared one.</summary>
        public CscProjectClass() => AddDefaultFormatters();

        private void AddDefaultFormatters()
        {
            var amount = new CscAmountFormatterClass { Name = "DefaultAmountFormatter" };
            var date = new CscDateFormatterClass { Name = "DefaultDateFormatter" };
            FieldFormatters.Add(amount);
            FieldFormatters.Add(date);
            DefaultAmountFormatter = amount.Name;
            DefaultDateFormatter = date.Name;
        }

        /// <summary>A project has one validation step until another number is set, and its folders are validated in the
        /// first (the fewest that the validation settings page offers).</summary>
        public override int ValidationInstances
        {
            get { return Values.ContainsKey("ValidationInstances") ? Get<int>("ValidationInstances") : 1; }
            set { Set("ValidationInstances", value); }
        }

        public override int FolderValidationInstance => Values.ContainsKey("FolderValidationInstance") ? Get<int>("FolderValidationInstance") : 1;

        public override int MaxClassId => AllClasses().Select(c => c.ClassID).DefaultIfEmpty(0).Max();

        /// <summary>The project's paragraph detection settings, made on first use with the sensitivities at 1 (the
        /// middle of the range that the settings dialog offers).</summary>
        public override object ParagraphDetectionParams => Child<object>("ParagraphDetectionParams", () =>
        {
            var parameters = new MpsParagraphDetectionParamsClass();
            foreach (var name in new[] { "VerticalSpacingSensitivity", "HorizontalSpacingSensitivity", "IndentationSpacingSensitivity" })
                parameters.Values[name] = 1.0;
            return parameters;
        });

        /// <summary>A checksum of the project's content as it would be saved.</summary>
        public override int ProjectCheckSum =>
            BitConverter.ToInt32(SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(SaveToString())), 0) & int.MaxValue;

        /// <summary>The most fields that one class has, and that class's name (the first one found on a tie).</summary>
        public override int GetMaximumFieldCount(out string ClassName)
        {
            ClassName = string.Empty;
            int most = 0;
            foreach (var cls in AllClasses())
                if (cls.Fields.Count > most)
                {
                    most = cls.Fields.Count;
                    ClassName = cls.Name;
                }
            return most;
        }

        /// <summary>Whether the forms licence covers the project is the engine's licence rule: not here.</summary>
        public override bool ForFormsLicenseResolved(bool FormsLicense) => false;

        public override bool HasContentClassifierForLicensing => GetTopLevelContentClassifier() != null;

        public override bool HasLayoutClassifierForLicensing => GetTopLevelLayoutClassifier() != null;

        public override bool UsesContentClassifier() => HasContentClassifierForLicensing;

        public override bool UsesLayoutClassifier() => HasLayoutClassifierForLicensing;

        public override bool UsesTds() => ADSEnabled;

        public override bool UsesThinClients() =>
            WebBasedCorrectionEnabled || WebBasedDocumentReviewEnabled || WebBasedVerificationEnabled || WebBasedValidationEnabled;

        /// <summary>The first recognition profile of the Clarity OCR feature (licence feature 567).</summary>
        public override bool UsesClarityOcr(out string ProfileName)
        {
            var profile = ((EngineCollection)RecogProfiles).Items.OfType<IMpsRecogProfile>().FirstOrDefault(p => p.FeatureLicenseId == 567);
            ProfileName = profile?.Name ?? string.Empty;
            return profile != null;
        }

        /// <summary>The first class with a validation form of its own in one of the project's validation instances.</summary>
        public override bool UsesValidationForms(out string ClassName)
        {
            var cls = AllClasses().FirstOrDefault(c => Enumerable.Range(0, ValidationInstances).Any(i => c.LocalValidationForm(i).Initialized));
            ClassName = cls?.Name ?? string.Empty;
            return cls != null;
        }

        /// <summary>The first class with document review rules, else the root folder when it has folder rules.</summary>
        public override bool UsesDocumentReviewRules(out string ClassName, out string FolderName)
        {
            var cls = AllClasses().FirstOrDefault(c => c.DocStructureRules.Count > 0);
            bool folder = cls == null && RootFolder.FolderStructureRules.Count > 0;
            ClassName = cls?.Name ?? string.Empty;
            FolderName = folder ? RootFolder.Name : string.Empty;
            return cls != null || folder;
        }

        /// <summary>The first field shown in correction.</summary>
        public override bool UsesCorrection(out string ClassName, out string FieldName) =>
            FirstField(f => f.ShowInCorrection, out ClassName, out FieldName);

        /// <summary>The first field that is verified.</summary>
        public override bool UsesVerification(out string ClassName, out string FieldName) =>
            FirstField(f => (int)f.VerificationMode != (int)CscFieldVerificationMode.cscFieldVerNone, out ClassName, out FieldName);

        private bool FirstField(Func<CscFieldDef, bool> uses, out string ClassName, out string FieldName)
        {
            ClassName = FieldName = string.Empty;
            foreach (var cls in AllClasses())
                for (int i = 0; i < cls.Fields.Count; i++)
                    if (uses(cls.Fields.ItemByIndex(i)))
                    {
                        ClassName = cls.Name;
                        FieldName = cls.Fields.ItemByIndex(i).Name;
                        return true;
                    }
            return false;
        }

        /// <summary>A simple project uses no content classifier, no document separation, no Clarity OCR and no locator
        /// of a licensed feature.</summary>
        public override bool IsSimple =>
            !UsesContentClassifier() && !UsesTds() && !UsesClarityOcr(out _)
            && !AllClasses().Any(c => ((EngineCollection)c.Locators).Items.OfType<CscLocatorDef>().Any(l => l.LocatorMethod?.GetFeatureLicenseID() > 0));
    }

    internal partial class CscProjectClass
    {
        // The project's folder definitions form one chain from the root folder (level 0) down.
        private IEnumerable<CscFolderDefClass> Folders()
        {
            for (var folder = (CscFolderDefClass)RootFolder; folder != null; folder = (CscFolderDefClass)folder.ChildFolder)
                yield return folder;
        }

        public override CscClass ClassByName(string ExtractionClass) => get_ClassByName(ExtractionClass);

        public override CscClass ClassByIndex(int Index) => get_ClassByIndex(Index);

        /// <summary>The classes below the class of the ID (0: the root class, so every class), each followed by its
        /// own sub-classes; they stay where they are in the project.</summary>
        public override object AllSubClasses(int ClassID)
        {
            var below = new CscClassesClass();
            var parent = get_ClassByID(ClassID) as EngineObject;
            below.Items.AddRange(AllClasses().Where(c => c != parent && IsBelow(c, parent)));
            return below;
        }

        private static bool IsBelow(EngineObject cls, EngineObject parent)
        {
            for (var up = cls.Owner; up != null; up = up.Owner)
                if (up == parent) return true;
            return false;
        }

        public override CscFolderDef get_FolderByName(string FolderName) =>
            Folders().FirstOrDefault(f => string.Equals(f.Name, FolderName, StringComparison.OrdinalIgnoreCase));

        public override void RenameFolder(string OldName, string NewName)
        {
            var folder = (CscFolderDefClass)get_FolderByName(OldName) ?? throw new ArgumentException("The project has no folder " + OldName, "OldName");
            if (string.IsNullOrEmpty(NewName) || get_FolderByName(NewName) != null) throw new ArgumentException("The project already has a folder " + NewName, "NewName");
            folder.Values["Name"] = NewName;
        }
    }

    internal partial class CscFolderDefClass
    {
        /// <summary>The folder's level in the chain: 0 for the root folder.</summary>
        public override int Level
        {
            get
            {
                int level = 0;
                for (var up = ParentFolder; up != null; up = up.ParentFolder) level++;
                return level;
            }
        }

        /// <summary>The folder of the next level, with its name; a folder has one child folder at most.</summary>
        public override CscFolderDef CreateChildFolder(string FolderName)
        {
            if (ChildFolder != null) throw new InvalidOperationException("The folder " + Name + " already has a child folder");
            if (string.IsNullOrEmpty(FolderName)) throw new ArgumentException("A folder needs a name", "FolderName");
            var child = new CscFolderDefClass();
            child.Values["Name"] = FolderName;
            Set("ChildFolder", child);
            return child;
        }

        /// <summary>Deletes the child folder, and with it the folders below it.</summary>
        public override void DeleteChildFolder() => Values.Remove("ChildFolder");
    }

    internal partial class CscDocNodeClass
    {
        /// <summary>The class that the document belongs to.</summary>
        public override int ClsClassID => DefClassID;

        /// <summary>The node whose sub-nodes hold this one; null for the root.</summary>
        public override CscDocNode Parent => Owner?.Owner as CscDocNode;
    }

    internal partial class CscDocNodesClass
    {
        /// <summary>The node at a position of the collection, counted from 0.</summary>
        public override CscDocNode ItemByRelIndex(int Index) => (CscDocNode)Items[Index];
    }

    internal partial class CscRepresentationsClass
    {
        /// <summary>The representation of a kind by its tag ("XDoc", "Asci"/"XAsc" text, "Tiff"/"XTif" image), or null.</summary>
        public override CscRepresentation ItemByType(string RepTypeName)
        {
            string kind = RepTypeName == "XDoc" ? "XDocNode" : RepTypeName == "Asci" || RepTypeName == "XAsc" ? "TextRepresentation" : "TiffRepresentation";
            return (CscRepresentation)Items.FirstOrDefault(r => r.GetType().GetInterfaces().Any(i => i.Name.EndsWith(kind, StringComparison.Ordinal)));
        }

        /// <summary>Keeps the representation itself, also one of another type library (the image classifier's TIFF one).</summary>
        public override void Append(CscRepresentation pRepresentation) => AddItem(pRepresentation, -1);
    }

    internal partial class CscValidationRuleClass
    {
        // The rule's validation methods and dependent fields are two lists of names, as AddValidationMethodName and
        // AddDependentFieldName keep them.
        private List<object> Names(string list) =>
            Values.TryGetValue(list + "List", out var items) ? ((object[])items).ToList() : new List<object>();

        private void Keep(string list, List<object> items) => Values[list + "List"] = items.ToArray();

        private void Remove(string list, Predicate<object> which)
        {
            var items = Names(list);
            items.RemoveAll(which);
            Keep(list, items);
        }

        private void Move(string list, int OldIndex, int NewIndex)
        {
            var items = Names(list);
            var moved = items[OldIndex];
            items.RemoveAt(OldIndex);
            items.Insert(Math.Min(NewIndex, items.Count), moved);
            Keep(list, items);
        }

        private static bool Same(object a, string b) => string.Equals(a as string, b, StringComparison.OrdinalIgnoreCase);

        public override int ValidationMethodCount => Names("ValidationMethodName").Count;

        public override string ValidationMethodName(int Index) => (string)Names("ValidationMethodName")[Index];

        public override void RemoveValidationMethod(int Index) => Remove("ValidationMethodName", n => Names("ValidationMethodName").IndexOf(n) == Index);

        public override void RemoveValidationMethodByName(string Name) => Remove("ValidationMethodName", n => Same(n, Name));

        public override void MoveValidationMethod(int OldIndex, int NewIndex) => Move("ValidationMethodName", OldIndex, NewIndex);

        public override bool UsesValidationMethod(string Name) => Names("ValidationMethodName").Any(n => Same(n, Name));

        public override int DependentFieldsCount => Names("DependentFieldName").Count;

        public override void RemoveDependentField(int Index)
        {
            var items = Names("DependentFieldName");
            items.RemoveAt(Index);
            Keep("DependentFieldName", items);
        }

        public override void RemoveDependentFieldByName(string Name) => Remove("DependentFieldName", n => Same(n, Name));

        public override void MoveDependentField(int OldIndex, int NewIndex) => Move("DependentFieldName", OldIndex, NewIndex);

        public override bool UsesField(string Name) => Names("DependentFieldName").Any(n => Same(n, Name));

        public override void ChangeDependentField(int FieldIndex, string NewName)
        {
            var items = Names("DependentFieldName");
            items[FieldIndex] = NewName;
            Keep("DependentFieldName", items);
        }
    }

    internal partial class CscFieldDefClass
    {
        // A table field's formatter and reread profile are kept per column name.
        private string Column(string what, string ColName) => what + "(" + ColName + ")";

        public override bool ColumnFormattingExists(string ColName) => IndexedValues.ContainsKey(Column("ColumnFormatting", ColName));

        public override string GetColumnFormatting(string ColName) => IndexedValues.TryGetValue(Column("ColumnFormatting", ColName), out var name) ? (string)name : string.Empty;

        public override void AddColumnFormatting(string ColName, string FormatorName) => IndexedValues[Column("ColumnFormatting", ColName)] = FormatorName;

        public override void SetColumnFormatting(string ColName, string FormatorName) => IndexedValues[Column("ColumnFormatting", ColName)] = FormatorName;

        public override void DeleteColumnFormatting(string ColName) => IndexedValues.Remove(Column("ColumnFormatting", ColName));

        public override bool get_ColumnRereadProfileIdExists(string ColName) => IndexedValues.ContainsKey(Column("ColumnRereadProfileId", ColName));

        public override int GetColumnRereadProfileId(string ColName) => IndexedValues.TryGetValue(Column("ColumnRereadProfileId", ColName), out var id) ? (int)id : -1;

        public override void AddColumnRereadProfileId(string ColName, int NewVal) => IndexedValues[Column("ColumnRereadProfileId", ColName)] = NewVal;

        public override void SetColumnRereadProfileId(string ColName, int NewVal) => IndexedValues[Column("ColumnRereadProfileId", ColName)] = NewVal;

        public override void DeleteColumnRereadProfileId(string ColName) => IndexedValues.Remove(Column("ColumnRereadProfileId", ColName));
    }

    internal partial class CscDateFormatterClass
    {
        /// <summary>A new date formatter accepts the years 1900 to 2100 and reads two-digit years up to 99 as this
        /// century's, as the date formatter dialog shows them before a formatter is given.</summary>
        public CscDateFormatterClass()
        {
            Values["MinAcceptableYear"] = 1900;
            Values["MaxAcceptableYear"] = 2100;
            Values["TwoDigitSwitchYear"] = 99;
        }
    }

    internal partial class CscDatabaseClass
    {
        /// <summary>Takes the other database's settings, as ShallowCopy does.</summary>
        public override void CopyFrom(CscDatabase Source) => ShallowCopy(Source);

        /// <summary>The credentials for a host of a remote database, made on first use and kept.</summary>
        public override CscNetworkCredential GetHostCredentials(int nHostIndex)
        {
            var key = new object[] { nHostIndex };
            var credentials = GetIndexed<CscNetworkCredential>("HostCredentials", key);
            if (credentials == null) SetIndexed("HostCredentials", key, credentials = new CscNetworkCredentialClass());
            return credentials;
        }

        public override void SetHostCredentials(int nHostIndex, CscNetworkCredential Credentials) => SetIndexed("HostCredentials", new object[] { nHostIndex }, Credentials);

        /// <summary>A remote database's hosts, in the order added: each one's name, port, mode, instance and credentials.</summary>
        public override void ADBSAddHostWithCredentials(string Text, decimal NewValue, CscRemoteFuzzyDBMode RemoteFuzzyDBMode, string Masterinstance, CscNetworkCredential CurrentCredentials)
        {
            SetHostCredentials(GetADBSHostCount(), CurrentCredentials);
            Call("AddADBSHostname", new object[] { Text });
            Call("AddADBSDatabasePort", new object[] { (int)NewValue });
            Call("AddADBSDBMode", new object[] { RemoteFuzzyDBMode });
            Call("AddADBSInstance", new object[] { Masterinstance });
        }

        public override int GetADBSHostCount() => Call<int>("GetADBSHostnameCount", new object[0]);

        /// <summary>Whether a remote database's settings changed on its server is the server's to say: no change known here.</summary>
        public override bool ADBSCheckForSettingChanges() => false;
    }

    internal partial class CscXDocumentClass
    {
        /// <summary>The document's text: its pages' texts, one after the other.</summary>
        public override string Text
        {
            get
            {
                var pages = Pages;
                return string.Join(Environment.NewLine, Enumerable.Range(0, pages.Count).Select(i => pages.ItemByIndex(i).Text));
            }
        }

        public override void DeletePages(int StartIndex, int Count)
        {
            ((EngineCollection)Pages).Items.RemoveRange(StartIndex, Count);
            ((CscCDocPagesClass)CDoc.Pages).Items.RemoveRange(StartIndex, Count);
        }

        public override void MovePage(int OldIndex, int NewIndex)
        {
            foreach (var items in new[] { ((EngineCollection)Pages).Items, ((CscCDocPagesClass)CDoc.Pages).Items })
            {
                var moved = items[OldIndex];
                items.RemoveAt(OldIndex);
                items.Insert(Math.Min(NewIndex, items.Count), moved);
            }
        }

        /// <summary>Inserts one page of an image file (the page of that index in the file) at a position.</summary>
        public override void InsertPage(string ImageFileName, string FileType, int Index, int PageInFile)
        {
            var sources = ((CscCDocPagesClass)CDoc.Pages).Items;
            int before = ((EngineCollection)Pages).Items.Count;
            CDoc.SourceFiles.AppendFile(ImageFileName, FileType);
            var pages = ((EngineCollection)Pages).Items;
            for (int i = sources.Count - 1; i >= before; i--)
                if (i != before + PageInFile)
                {
                    sources.RemoveAt(i);
                    pages.RemoveAt(i);
                }
            MovePage(before, Index);
        }
    }

    internal partial class MpsRecogProfilesClass
    {
        MemphisFR.IMpsRecogProfile MemphisForms.IMpsRecogProfiles.ItemById(int ID) => ((MemphisForms.IMpsRecogProfiles)this).get_ItemById(ID);
        MemphisFR.IMpsRecogProfile MemphisForms.IMpsRecogProfiles.ItemByName(string Name) => ((MemphisForms.IMpsRecogProfiles)this).get_ItemByName(Name);
        MemphisFR.IMpsRecogProfile MemphisForms.IMpsRecogProfiles.ItemByGuid(string GUID) => ((MemphisForms.IMpsRecogProfiles)this).get_ItemByGuid(GUID);

        /// <summary>Adds the copy under the next free ID and the given name.</summary>
        void MemphisForms.IMpsRecogProfiles.CopyProfile(MemphisFR.IMpsRecogProfile Source, MemphisFR.IMpsRecogProfile Copy, string Name)
        {
            Copy.ID = Items.OfType<MemphisFR.IMpsRecogProfile>().Select(p => p.ID + 1).DefaultIfEmpty(0).Max();
            Copy.Name = Name;
            AddItem(Copy, -1);
        }
    }

    internal partial class MpsImageCleanupProfilesClass
    {
        MemphisForms.MpsImageCleanupProfile MemphisForms.IMpsImageCleanupProfiles.ItemById(int ID) => ((MemphisForms.IMpsImageCleanupProfiles)this).get_ItemById(ID);
        MemphisForms.MpsImageCleanupProfile MemphisForms.IMpsImageCleanupProfiles.ItemByName(string Name) => ((MemphisForms.IMpsImageCleanupProfiles)this).get_ItemByName(Name);
    }
}
