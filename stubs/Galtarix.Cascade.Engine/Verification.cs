// Stand-in for the engine's verification: a document's fields and a folder's fields are the verification items that
// the verification form shows (ICscXDocVerificationItem); a class (a folder definition) marks the field it is told is
// verified (FieldVerified), a document raises FieldVerifiedChanged when a field's verified state changes, and a
// document is verified when all its fields are; a document fits a project whose class
// it has. A document info is verified as its document is while that is loaded (else as it last was), and keeps the
// state its document had when it was loaded; it answers its document's class likewise; a folder is verified when its
// documents and sub-folders are.
using System.Linq;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscXDocFieldClass : ICscXDocVerificationItem
    {
        CscValidationItemOwnerType ICscXDocVerificationItem.OwnerType => CscValidationItemOwnerType.CscValidationItemOwnerTypeXDoc;

        bool ICscXDocVerificationItem.IsCell => false;

        string ICscXDocVerificationItem.ErrorDescription => Get<string>("ErrorDescription") ?? string.Empty;

        /// <summary>The text as validation left it: the field's text until verification confirms a keyed one.</summary>
        string ICscXDocVerificationItem.ValidatedText => Values.ContainsKey("ValidatedText") ? Get<string>("ValidatedText") : Text;

        bool ICscXDocVerificationItem.Verified
        {
            get { return Verified; }
            set { bool changed = Verified != value; Set("Verified", value); if (changed) VerifiedChanged(); }
        }

        /// <summary>The document raises FieldVerifiedChanged for the field.</summary>
        internal void VerifiedChanged()
        {
            var fields = Owner as CscXDocFieldsClass;
            (fields?.Owner as CscXDocumentClass)?.FieldVerifiedChanged(fields.Items.IndexOf(this));
        }
    }

    internal partial class CscXFolderFieldClass : ICscXDocVerificationItem
    {
        CscValidationItemOwnerType ICscXDocVerificationItem.OwnerType => CscValidationItemOwnerType.CscValidationItemOwnerTypeXFolder;

        bool ICscXDocVerificationItem.IsCell => false;

        int ICscXDocVerificationItem.Index => Get<int>("Index");

        string ICscXDocVerificationItem.ValidatedText => Values.ContainsKey("ValidatedText") ? Get<string>("ValidatedText") : Text;
    }

    internal partial class CscXDocumentClass
    {
        /// <summary>Whether a field's text or state changed since the document was loaded or made (not written to its file).</summary>
        internal bool Changed;

        /// <summary>Raises the document's event for a change of the verified state of the field at an index.</summary>
        internal void FieldVerifiedChanged(int fieldIndex)
        {
            Changed = true;
            Handler<_ICscXDocumentEvents_FieldVerifiedChangedEventHandler>("FieldVerifiedChanged")?.Invoke(fieldIndex);
        }

        /// <summary>Verified when every field of the document is (a document without fields: as set).</summary>
        public override bool Verified
        {
            get
            {
                var fields = ((CscXDocFieldsClass)Fields).Items.Cast<CscXDocFieldClass>().ToList();
                return fields.Count == 0 ? base.Verified : fields.All(item => item.Verified);
            }
        }
    }

    internal partial class CscXDocInfoClass
    {
        public override bool Verified => State("Verified", document => document.Verified);

        public override bool Valid => State("Valid", document => document.Valid);

        /// <summary>The class of its document, read as its states are.</summary>
        public override string ExtractionClass => State("ExtractionClass", document => document.ExtractionClass);

        /// <summary>Modified as set, or when its loaded document changed.</summary>
        public override bool Modified => Get<bool>("Modified") || (IsDocumentLoaded && As<CscXDocumentClass>(XDocument)?.Changed == true);

        public override void SetModified(bool newVal)
        {
            Values["Modified"] = newVal;
            var document = IsDocumentLoaded ? As<CscXDocumentClass>(XDocument) : null;
            if (document != null) document.Changed = newVal;
        }

        /// <summary>A state of the document: the loaded document's; else its file's (the engine keeps the state in the
        /// folder, the stand-in's folder files do not); else as last seen.</summary>
        private T State<T>(string name, System.Func<CscXDocument, T> read)
        {
            if (IsDocumentLoaded) Values[name] = read(XDocument);
            else if (System.IO.File.Exists(FileName))
            {
                var stored = new CscXDocumentClass();
                EngineFile.Load(stored, FileName);
                Values[name] = read(stored);
            }
            return Get<T>(name);
        }

        /// <summary>The verified state the document had when it was loaded.</summary>
        public override bool InitialVerified => Values.ContainsKey("InitialVerified") ? Get<bool>("InitialVerified") : Get<bool>("Verified");

        public override void RestoreInitialVerifiedState() => Values["Verified"] = InitialVerified;
    }

    internal partial class CscXFolderClass
    {
        public override bool Verified => AllDocuments().All(d => d.Verified) && SubFolders().All(f => f.Verified);

        /// <summary>Valid when all its documents are, those of its sub-folders included.</summary>
        public override bool Valid => AllDocuments().All(d => d.Valid);

        public override int GetNotVerifiedFolderCount() => SubFolders().Count(f => !f.Verified) +
            SubFolders().Sum(f => f.GetNotVerifiedFolderCount());

        private System.Collections.Generic.IEnumerable<CscXFolderClass> SubFolders() => ((CscXFoldersClass)Folders).Items.Cast<CscXFolderClass>();
    }

    internal partial class CscClassClass
    {
        /// <summary>
        /// The class's verification form, which no form designer laid out here: for each field of the class that
        /// verification shows (all but those not shown), a label with its name and the field's box beside it, one
        /// under another. CreateVerificationForm makes it again from the fields as they are.
        /// </summary>
        public override Galtarix.Cascade.Project.CscVerificationForm VerificationForm =>
            Child<Galtarix.Cascade.Project.CscVerificationForm>("VerificationForm", NewVerificationForm);

        public override void CreateVerificationForm()
        {
            Values.Remove("VerificationForm");
        }

        private object NewVerificationForm()
        {
            const string font = "Microsoft Sans Serif;825;0;0;0;0";
            var form = new CscVerificationFormClass();
            var labels = (CscVerificationLabelsClass)form.Labels;
            var boxes = (CscVerificationFieldsClass)form.Fields;
            int top = 10;
            foreach (var def in ((CscFieldDefsClass)Fields).Items.OfType<CscFieldDefClass>())
            {
                if (def.VerificationMode == Galtarix.Cascade.Project.CscVerificationMode.CscNotShown) continue;
                var label = new CscVerificationLabelClass();
                foreach (var value in new (string, object)[] { ("Name", def.Name), ("Text", def.Name), ("Left", 10), ("Top", top + 3), ("Width", 110), ("Height", 20), ("Anchoring", 5), ("FontDesc", font) })
                    label.Values[value.Item1] = value.Item2;
                labels.AddItem(label, -1);
                var box = new CscVerificationFieldClass();
                foreach (var value in new (string, object)[] { ("FieldName", def.Name), ("Left", 125), ("Top", top), ("Width", 220), ("Height", 21), ("Anchoring", 5), ("FontDesc", font), ("VerificationMode", def.VerificationMode) })
                    box.Values[value.Item1] = value.Item2;
                boxes.AddItem(box, -1);
                top += 30;
            }
            return form;
        }

        public override void FieldVerified(CscXDocument pXDoc, int FieldIndex)
        {
            var field = As<CscXDocFieldClass>(As<CscXDocumentClass>(pXDoc).Fields.get_ItemByIndex(FieldIndex));
            ((ICscXDocVerificationItem)field).Verified = true;
            As<CscXDocumentClass>(pXDoc).Changed = true;
        }
    }

    internal partial class CscProjectClass
    {
        /// <summary>A document fits the project when it has no class yet or a class of the project.</summary>
        public override bool IsDocumentValidForThisProject(CscXDocument pXDoc, bool bClearInvalidData)
        {
            string extractionClass = pXDoc.ExtractionClass;
            return string.IsNullOrEmpty(extractionClass) || get_ClassByName(extractionClass) != null;
        }
    }

    internal partial class CscFolderDefClass
    {
        /// <summary>The folder definition of the level above; none for the root folder's.</summary>
        public override Galtarix.Cascade.Project.CscFolderDef ParentFolder => Find<CscFolderDefClass>();

        public override void FieldVerified(CscXFolder pXFolder, int FieldIndex)
        {
            As<CscXFolderFieldClass>(As<CscXFolderClass>(pXFolder).Fields.ItemByIndex(FieldIndex)).Verified = true;
        }
    }
}
