/*
 * Prepares and maintains field-level extraction-training conflicts for the documents of a document
 * set. Each document's conflict XML is loaded as a KBConflictList, and locator names are mapped to
 * class field names. That mapping yields the conflict summary text shown on each document, or a
 * flat list of FieldLevelConflict entries for a resolution view. Messenger messages drive updates:
 * resolving or unresolving a field rewrites the document's conflict XML, and deleting a
 * conflicting document removes it from the set. The per-class mapping dictionary is shared state
 * and is cleared and rebuilt before each use.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Locator;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.Base;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging;
using Galtarix.ProjectBuilder.Core.ViewModels.Base.Messaging.Implementations;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents.Interfaces;
using Galtarix.ProjectBuilder.Core.ViewModels.ProjectBuilder;
using Galtarix.Shared;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.ProjectBuilder.Core.ViewModels.ConflictResolution
{
    /// <summary>
    /// Keeps the conflict list and the per-class locator mapping for one document set; callers must
    /// run InitConflictList before reading DocumentConflicts or the skip flags.
    /// </summary>
    public class ConflictResolutionViewModel : ViewModelBase
    {
        private readonly ISharedViewModel _sharedViewModel;
        private readonly IDocumentSetViewModel _parentDocumentSetVM;
        /// <summary>
        /// Outer key is a class name; the inner dictionary maps a locator key ("Locator" or
        /// "Locator.SubField") to the name of the class field that uses it, the first field found
        /// winning.
        /// </summary>
        private readonly Dictionary<string, Dictionary<string, string>> _fieldLocatorMappings;

        #region Properties

        #region VendorConflictsSkipped
        /// <summary>
        /// Set while conflicts are gathered when any vendor-fields conflict is seen, and reset at
        /// the start of InitConflictList.
        /// </summary>
        public bool VendorConflictsSkipped { get; private set; }
        #endregion

        #region TableConflictsSkipped
        /// <summary>
        /// Set when a conflicting field resolves to a table locator; such fields get no
        /// FieldLevelConflict entry, so this records that something was left out.
        /// </summary>
        public bool TableConflictsSkipped { get; private set; }
        #endregion 

        #region ClassFieldToLocatorMapping
        /// <summary>
        /// Holds the inner locator-to-field dictionary of the selected class after
        /// InitConflictList, as the same object, not a copy.
        /// </summary>
        public Dictionary<string, string> ClassFieldToLocatorMapping { get; set; }
        #endregion

        #region DocumentConflicts
        /// <summary>
        /// Filled in InitConflictList in document order, so each document's conflicts form one
        /// contiguous run.
        /// </summary>
        public List<FieldLevelConflict> DocumentConflicts { get; set; }
        #endregion

        #endregion

        #region Constructor

        public ConflictResolutionViewModel(ISharedViewModel sharedViewModel, IDocumentSetViewModel docSetVM)
        {
            _sharedViewModel = sharedViewModel;
            _parentDocumentSetVM = docSetVM;

            _fieldLocatorMappings = new Dictionary<string, Dictionary<string, string>>();

            DocumentConflicts = new List<FieldLevelConflict>();
            ClassFieldToLocatorMapping = new Dictionary<string, string>();

            // Each handler only unpacks the message and forwards its fields, so the message
            // classes and the handler methods must keep matching parameters.
            Messenger.Register<ResolveConflictMessage>(this, (o) =>
            {
                OnConflictResolveChanged(o.Resolved, o.ConflictFileName, o.Id, o.FieldName);
            });

            Messenger.Register<DeleteConflictDocumentFromTrainingMessage>(this, (o) =>
            {
                OnDeleteConflictDocumentForTrainingSet(o.FileName);
            });

            Messenger.Register<RemoveConflictFileMessage>(this, (o) =>
            {
                OnRemoveEmptyConflictFiles(o.DialogService, o.ConflictList, o.RemainingConflictsCount);
            });
        }
        #endregion

        #region Methods

        /// <summary>
        /// Clears conflicts and errors on every document reachable through the non-all subsets,
        /// with a cancellable progress dialog; returns false if the user cancels.
        /// </summary>
        public bool ClearConflictsAndErrors()
        {
            // The progress maximum comes from the all-documents subset, while progress is counted
            // over the documents of the other subsets.
            int docCount = _parentDocumentSetVM.AllDocumentSubSetVm.DocumentSubSet.Documents.Count;
            int docNo = 0;
            bool success = true;

            IProjectBuilderDialogService dialogService = ServiceLocator.GetService<IProjectBuilderDialogService>();

            dialogService.ShowProgressDialog(ProjectBuilderViewModel_lng.TITLE_TrainingExtractionDocs, DocumentSetViewModel_lng.PreparingDocuments, docCount, true, false, 500, 750, null, "", true, false, false, false);
            foreach (var subset in _parentDocumentSetVM.AllDocumentSubSets)
            {
                // Cancellation breaks only the inner loop, so this flag stops the outer loop on
                // the next subset.
                if (!success)
                {
                    break;
                }

                // The all-documents subset is skipped; documents are reached only through the
                // other subsets.
                if (!subset.IsAllDocumentsSubSet)
                {
                    if (subset.DocumentSubSet.Documents.Count > 0)
                    {
                        foreach (var doc in subset.DocumentSubSet.Documents)
                        {
                            if (dialogService.ProgressDialogIsCanceled())
                            {
                                success = false;
                                break;
                            }

                            doc.ClearConflictsAndErrors();

                            dialogService.UpdateProgressDialog(++docNo);
                        }
                    }
                }
            }

            // Hidden on both the normal and the cancelled path, since cancellation only breaks the
            // loops.
            dialogService.HideProgressDialog();

            return success;
        }

        /// <summary>
        /// Yields documents of the non-all subsets whose class name equals the selected class's
        /// name; lazy, so it is evaluated again on each enumeration.
        /// </summary>
        public IEnumerable<IDocument> GetDocumentsToResolve(CscClass selClass)
        {
            return _parentDocumentSetVM.AllDocumentSubSets
                .Where(subSet => !subSet.IsAllDocumentsSubSet)
                .SelectMany(subSet => subSet.DocumentSubSet.Documents
                .Where(c => c.Classname == selClass.Name));
        }

        public bool HasAnyDocumentConflict(IEnumerable<IDocument> docList)
        {
            return docList.Any(doc => doc.HasExtractionTrainingConflict);
        }

        /// <summary>
        /// Refreshes one document's conflict text and error state; a null class does nothing.
        /// </summary>
        public void CheckExtractionStatus(CscClass docClass, IDocument doc)
        {
            if (docClass == null)
            {
                return;
            }

            // The mapping is rebuilt before the conflict check because BuildConflictText looks up
            // this class in _fieldLocatorMappings.
            ClearClassFieldToLocatorMappings();
            CreateClassFieldToLocatorMapping(docClass);

            // Runs before CheckForConflictFile, which reads ExtractionTrainingConflictsFile from
            // the document.
            doc.ReadConflictFile(true);
            CheckForConflictFile(docClass, doc);

            doc.ReadErrorFile(true);
        }

        /// <summary>
        /// Only acts when the document reports it is out of sync; then an empty or missing XML
        /// string sets the conflict text to empty.
        /// </summary>
        private void CheckForConflictFile(CscClass docClass, IDocument doc)
        {
            var conflictText = "";
            var conflictTooltip = "";

            if (!doc.ExtractionTrainingConflictInSynch)
            {
                string xmlContent = doc.ExtractionTrainingConflictsFile;

                if (!string.IsNullOrEmpty(xmlContent))
                {
                    var conflicts = KBConflictList.LoadFromString(xmlContent);

                    BuildConflictText(docClass.Name, conflicts, ref conflictText, ref conflictTooltip);
                }

                doc.ExtractionTrainingConflicts = conflictText;
            }
        }

        /// <summary>
        /// Joins the display names from GetConflictInfo with ", "; an empty result gives empty text
        /// and tooltip.
        /// </summary>
        private void BuildConflictText(string className, KBConflictList conflicts, ref string conflictText, ref string conflictTooltip)
        {
            string[] fieldNamesArray = null;
            string[] tooltipsArray = null;

            GetConflictInfo(className, conflicts, ref fieldNamesArray, ref tooltipsArray);

            if (fieldNamesArray.Length == 0)
            {
                conflictText = "";
                conflictTooltip = "";
            }
            else
            {
                conflictText = string.Join(", ", fieldNamesArray);
                conflictTooltip = string.Join(", ", tooltipsArray);
            }
        }

        /// <summary>
        /// Walks every conflict and field, turning locator names into class field names through the
        /// mapping; a name not in the mapping is left out.
        /// </summary>
        private void GetConflictInfo(string className, KBConflictList conflicts, ref string[] fieldNamesArray, ref string[] tooltipsArray)
        {
            var conflictingFieldsList = new List<string>();
            var conflictingTTFieldsList = new List<string>();

            foreach (var conflict in conflicts)
            {
                foreach (var field in conflict.Fields)
                {
                    // Build the list of our field names

                    if (_fieldLocatorMappings.ContainsKey(className))
                    {
                        var mappings = _fieldLocatorMappings[className];

                        if (mappings.ContainsKey(field.Name))
                        {
                            var fieldName = mappings[field.Name];

                            // Mapped names are de-duplicated: conflicting locators "LocA" and
                            // "LocA.Sub" that both map to field "Amount" add "Amount" once to each
                            // list.
                            if (!conflictingFieldsList.Contains(fieldName))
                            {
                                conflictingFieldsList.Add(fieldName);
                                conflictingTTFieldsList.Add(fieldName);
                            }
                        }
                    }
                }

                // Vendor-field conflicts add one extra entry per conflict, not de-duplicated,
                // after that conflict's fields.
                if (conflict.Type == ConflictType.VendorFields)
                {
                    // With a second file name the entry names it; the tooltip adds the subfolder
                    // only when the two conflicting files are in different subfolders, using the
                    // default-subfolder label when the second subfolder is empty.
                    if (conflict.FileName2.Length > 0)
                    {
                        conflictingFieldsList.Add(string.Format(DocumentSetViewModel_lng.VendorFields2, conflict.FileName2));

                        if (conflict.Subfolder1 == conflict.Subfolder2)
                        {
                            conflictingTTFieldsList.Add(string.Format(DocumentSetViewModel_lng.VendorFieldsTT, conflict.FileName2));
                        }
                        else if (conflict.Subfolder2.Length == 0)
                        {
                            conflictingTTFieldsList.Add(string.Format(DocumentSetViewModel_lng.VendorFieldsTT2, conflict.FileName2, DocumentSetViewModel_lng.DefaultSubfolder));
                        }
                        else
                        {
                            conflictingTTFieldsList.Add(string.Format(DocumentSetViewModel_lng.VendorFieldsTT2, conflict.FileName2, conflict.Subfolder2));
                        }
                    }
                    else
                    {
                        conflictingFieldsList.Add(DocumentSetViewModel_lng.VendorFields);
                        conflictingTTFieldsList.Add(DocumentSetViewModel_lng.VendorFields);
                    }
                }
            }

            fieldNamesArray = conflictingFieldsList.ToArray();
            tooltipsArray = conflictingTTFieldsList.ToArray();
        }

        private void ClearClassFieldToLocatorMappings()
        {
            _fieldLocatorMappings.Clear();
        }

        /// <summary>
        /// Builds the locator-to-field dictionary for one class, returning early if it already
        /// exists; callers clear the whole cache first, so in practice it is rebuilt each time.
        /// </summary>
        private void CreateClassFieldToLocatorMapping(CscClass selClass)
        {
            if (_fieldLocatorMappings.ContainsKey(selClass.Name))
            {
                return;
            }

            var classMapping = new Dictionary<string, string>();

            for (int fi = 0; fi < selClass.Fields.Count; fi++)
            {
                // For a derived field the definition is taken from the ancestor that defines it,
                // so its locator settings come from there.
                CscFieldDef fd = GetParentFieldDef(selClass, fi);
                var lInfos = new List<modOnlineTraining.LocatorInfo>();

                modOnlineTraining.GetTrainableSrcLocators(selClass, fd.Locator, fd.LocatorSubField, true, ref lInfos, false);

                foreach (var locInfo in lInfos)
                {
                    // Keys have the form "Name" or "Name.SubField", the same form used by conflict
                    // field names.
                    var fullFieldName = locInfo.SubFieldName.Length == 0 ? locInfo.Name : $"{locInfo.Name}.{locInfo.SubFieldName}";

                    // When two fields use the same locator key, the earlier field in the class
                    // keeps it.
                    if (!classMapping.ContainsKey(fullFieldName))
                    {
                        classMapping.Add(fullFieldName, fd.Name);
                    }
                }
            }

            _fieldLocatorMappings.Add(selClass.Name, classMapping);
        }

        /// <summary>
        /// Walks up ParentClass at the same index until a non-derived field is found; with no
        /// parent left, the project root class supplies the field at that index.
        /// </summary>
        private CscFieldDef GetParentFieldDef(CscClass oClass, int fieldIndex)
        {
            if (oClass == null)
            {
                return null;
            }

            CscFieldDef fd = oClass.Fields[fieldIndex];

            if (!fd.Derived)
            {
                return fd;
            }

            if (oClass.ParentClass != null)
            {
                return GetParentFieldDef(oClass.ParentClass, fieldIndex);
            }

            fd = _sharedViewModel.CurrentProject.CscProject.RootClass.Fields[fieldIndex];

            return fd;
        }

        /// <summary>
        /// Gathers all conflicts of the given documents into DocumentConflicts and returns false
        /// when docList is empty, when the user cancels, or when no conflicts were found.
        /// </summary>
        public bool InitConflictList(CscClass selClass, IDocument activeDocument, List<IDocument> docList, ref int selectedIndex)
        {
            if (docList.Count == 0)
            {
                return false;
            }

            // Resets everything from a previous run, including the skip flags that
            // GetDocumentConflicts sets as a side effect.
            DocumentConflicts.Clear();
            ClassFieldToLocatorMapping.Clear();
            TableConflictsSkipped = false;
            VendorConflictsSkipped = false;

            // Populate the Conflict List
            ClearClassFieldToLocatorMappings();
            CreateClassFieldToLocatorMapping(selClass);

            if (_fieldLocatorMappings.ContainsKey(selClass.Name))
            {
                ClassFieldToLocatorMapping = _fieldLocatorMappings[selClass.Name];
            }

            var dialogService = ServiceLocator.GetService<IProjectBuilderDialogService>();

            dialogService.ShowProgressDialog(DocumentSetViewModel_lng.PrepareConflictsTitle, DocumentSetViewModel_lng.PrepareConflictsMessage, docList.Count, false, false, 500, 750, null, "", true, false, false, false);

            var activeFilename = activeDocument == null ? string.Empty : activeDocument.FileName;
            var result = true;
            var done = 0;

            foreach (var doc in docList)
            {
                var oldConflictCount = DocumentConflicts.Count;

                // AddRange enumerates the lazy iterator here, so the table and vendor skip flags
                // are set during this call.
                DocumentConflicts.AddRange(GetDocumentConflicts(selClass, doc));

                // The check comes after the current document's conflicts are added, so a cancel
                // still keeps them before leaving.
                if (dialogService.ProgressDialogIsCanceled())
                {
                    result = false;
                    break;
                }

                // Selects the first conflict of the active document, once only: if three conflicts
                // came from earlier documents and the active one adds two, selectedIndex becomes
                // 3.
                if (selectedIndex == -1 && doc.FileName == activeFilename && DocumentConflicts.Count > oldConflictCount)
                {
                    selectedIndex = oldConflictCount;
                }

                dialogService.UpdateProgressDialog(++done);
            }

            dialogService.HideProgressDialog();

            // With no conflicts the user is told whether table or vendor conflicts were left out;
            // if neither was, no message is shown, but false is still returned.
            if (DocumentConflicts.Count == 0)
            {
                Action<string> showMessage = (message) => dialogService.ShowMessageBox(message, System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);

                if (TableConflictsSkipped & VendorConflictsSkipped)
                {
                    showMessage(DocumentSetViewModel_lng.MESSAGE_NoConflictsFoundButTableAndVendor);
                }
                else if (TableConflictsSkipped)
                {
                    showMessage(DocumentSetViewModel_lng.MESSAGE_NoConflictsFoundButTable);
                }
                else if (VendorConflictsSkipped)
                {
                    showMessage(DocumentSetViewModel_lng.MESSAGE_NoConflictsFoundButVendor);
                }

                result = false;
            }
            
            return result;
        }

        /// <summary>
        /// Lazily yields one FieldLevelConflict per conflicting non-table field; documents with no
        /// conflict XML yield nothing.
        /// </summary>
        private IEnumerable<FieldLevelConflict> GetDocumentConflicts(ICscClass docClass, IDocument doc)
        {
            if (!string.IsNullOrEmpty(doc.ExtractionTrainingConflictsFile))
            {
                // For "Invoice.xdc" this gives "Invoice.conflict.xml", the name that
                // OnConflictResolveChanged turns back into the document name.
                var conflictXMLName = Path.ChangeExtension(doc.FileName, "conflict.xml");
                var folderName = Path.GetDirectoryName(doc.FileName);
                var conflicts = KBConflictList.LoadFromString(doc.ExtractionTrainingConflictsFile);

                foreach (var conflict in conflicts)
                {
                    foreach (var field in conflict.Fields)
                    {
                        var fieldName = field.Name;
                        //Singleton fields are handled differently here.
                        //They are actually localators in the cfg file

                        if (fieldName.Contains("."))
                        {
                            // Only the part before the first dot is used for the locator lookup,
                            // so "Items.1" is checked as "Items"; the yielded FieldName keeps the
                            // full name.
                            fieldName = fieldName.Split('.')[0]; // It's a table field strip off the ".1"
                        }

                        if (((ICscLocatorDef)docClass.Locators.get_ItemByName(fieldName)).FieldType == CscExtractionFieldType.CscExtractionFieldType_Table)
                        {
                            TableConflictsSkipped = true;
                            continue;
                        }

                        // Subfolders are left empty, and both paths are built from the document's
                        // own folder and the file names stored in the conflict.
                        yield return new FieldLevelConflict
                        {
                            FieldName = field.Name,
                            FileName1 = conflict.FileName1,
                            FileName2 = conflict.FileName2,
                            Subfolder1 = string.Empty,
                            Subfolder2 = string.Empty,
                            Path1 = Path.Combine(folderName, conflict.FileName1),
                            Path2 = Path.Combine(folderName, conflict.FileName2),
                            ConflictFileName = conflictXMLName,
                            Id = conflict.Id
                        };
                    }

                    // Vendor conflicts produce no extra entry here; they only raise the flag after
                    // their own fields are yielded.
                    if (conflict.Type == ConflictType.VendorFields)
                    {
                        VendorConflictsSkipped = true;
                    }
                }
            }
        }

        /// <summary>
        /// Deletes the first document in the set whose file name matches; subset counts are
        /// refreshed only after a successful delete.
        /// </summary>
        private void OnDeleteConflictDocumentForTrainingSet(string fileName)
        {
            var docSet = _parentDocumentSetVM.DocumentSet;

            try
            {
                // First throws when no document matches, which lands in the empty catch below.
                var doc = docSet.GetDocuments().First(item => item.FileName == fileName);

                docSet.DeleteDocument(doc);

                _parentDocumentSetVM.RefreshSubSetsDocCount();
            }
            catch (Exception)
            {
                //Eat the exception since we are only making existing data better all along
            }
        }

        /// <summary>
        /// Collects every document with the given file name across the non-all subsets.
        /// </summary>
        private List<IDocument> GetConflictDocuments(string wantedFileName)
        {
            var conflictDocuments = new List<IDocument>();

            foreach (var subSet in _parentDocumentSetVM.AllDocumentSubSets)
            {
                if (!subSet.IsAllDocumentsSubSet)
                {
                    conflictDocuments.AddRange(subSet.DocumentSubSet.Documents.Where(doc => doc.FileName == wantedFileName));
                }
            }

            return conflictDocuments;
        }

        /// <summary>
        /// Removes a field from, or adds a field to, one conflict of the matching documents and
        /// writes the updated XML and summary text back.
        /// </summary>
        private void OnConflictResolveChanged(bool Resolved, string ConflictFileName, string Id, string FieldName)
        {
            //Fix Conflict File Name (assume doc has .xdc_c at the end)
            var docFileName = Path.ChangeExtension(ConflictFileName.Substring(0, ConflictFileName.Length - 4), "xdc");
            // The name is rebuilt by cutting the last four characters and then swapping the
            // extension: "Invoice.conflict.xml" becomes "Invoice.conflict", then "Invoice.xdc".
            var docList = GetConflictDocuments(docFileName);

            foreach (var doc in docList)
            {
                if ((doc != null) && !string.IsNullOrEmpty(doc.ExtractionTrainingConflictsFile))
                {
                    var conflicts = KBConflictList.LoadFromString(doc.ExtractionTrainingConflictsFile);
                    var conflict = conflicts.GetConflict(Id);

                    if (conflict != null)
                    {
                        var field = conflict.Fields.GetField(FieldName);

                        if (Resolved)
                        {
                            conflict.Fields.Remove(field);
                        }
                        else
                        {
                            // Unresolving adds the field back only when it is absent, so repeated
                            // messages do not duplicate it.
                            if (field == null)
                            {
                                field = new KBConflictField();
                                field.Name = FieldName;

                                conflict.Fields.Add(field);
                            }
                        }
                    }

                    var conflictText = "";
                    var conflictTooltip = "";
                    var xmlContent = "";

                    //Convert Conflicts to XML
                    if (conflicts.Any(item => item.Fields.Count > 0))
                    {
                        conflicts.SaveToString(ref xmlContent);

                        // Uses the mapping cache as it stands; if it does not hold this class,
                        // only vendor entries appear in the text.
                        BuildConflictText(doc.Classname, conflicts, ref conflictText, ref conflictTooltip);
                    }

                    doc.ExtractionTrainingConflictsFile = xmlContent;
                    doc.ExtractionTrainingConflicts = conflictText;
                }
            }
        }

        /// <summary>
        /// Shows the retrain message only when no conflicts remain, and returns true in every case.
        /// </summary>
        public bool OnRemoveEmptyConflictFiles(IProjectBuilderDialogService dialogService, List<FieldLevelConflict> lConflicts, int remainingConflictsCount)
        {
            if (remainingConflictsCount == 0)
            {
                ServiceLocator.GetService<IDialogService>().ShowMessageBox(DocumentSetViewModel_lng.MESSAGE_RetrainAfterResolveAllConflicts, System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Information);
            }

            return true;
        }

        #endregion
    }
}
