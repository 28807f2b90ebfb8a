/*
 * Builds and maintains a flat, observable list of review nodes for one folder of documents, and
 * keeps their problem, forcing and deletability state in step with the project. InitialiseTree
 * places a batch node at index 0 and one document node per document after it, in global document
 * order. Restructuring operations (Split, Merge, MovePages, InsertDocument, DeleteDocument) edit
 * that list and then recompute the deletability flags from the folder's document and page counts.
 * UpdateProblems runs rule validation and copies each folder's or document's ForceValid and
 * IsProblem state onto its node. Project script hooks are wrapped so that their exceptions appear
 * in a message box instead of propagating. SetProject has to be called before InitialiseTree,
 * since building the class-name list reads the project.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.DocumentReview.Classes;
using Galtarix.DocumentReview.Interfaces;
using Galtarix.DocumentReview.Properties;
using CscXFolder = Galtarix.Cascade.XDoc.CscXFolder;
using CscXDocInfo = Galtarix.Cascade.XDoc.CscXDocInfo;
using CscXDocument = Galtarix.Cascade.XDoc.CscXDocument;

namespace Galtarix.DocumentReview
{
    /// <summary>
    /// Model behind the document review panel; the node at list position i+1 corresponds to
    /// document index i, which is why several methods add 1 to a document index.
    /// </summary>
    public class DocReviewTreeModel
    {
        /// <summary>
        /// Set only by SetProject and cleared by CloseProject; most members dereference it without
        /// a null check.
        /// </summary>
        private CscProject _cscProject;
        /// <summary>
        /// Sorted names of classes whose ShowInKeyingModules flag is set, rebuilt on every
        /// InitialiseTree; the same instance is handed out by DocumentClassNames and
        /// GetClassNameListIncludingClassName.
        /// </summary>
        private List<string> _classNameList;
        /// <summary>
        /// Written only by ValidateRules, as the larger of the validator's result and the count of
        /// unforced problem documents.
        /// </summary>
        private int _numberOfProblems;
        private string _messageBoxTitle;

        /// <summary>
        /// Gets the Cascade project.
        /// </summary>
        public CscProject Project { get { return this._cscProject; } }

        /// <summary>
        /// Gets or sets the root XFolder instance.
        /// </summary>
        public CscXFolder XFolder { get; set; }

        /// <summary>
        /// Gets or sets the collection of document nodes.
        /// </summary>
        public ObservableCollection<INode> Nodes { get; private set; }

        /// <summary>
        /// Gets the number of nodes in the document review panel.
        /// </summary>
        public int NodeCount { get { return this.Nodes.Count; } }

        /// <summary>
        /// Gets the number of problem documents or folders in the active project.
        /// </summary>
        public int NumberOfProblems { get { return this._numberOfProblems; } }

        /// <summary>
        /// Gets or sets a value indicating whether document review object deletion is enabled.
        /// </summary>
        public bool IsDeletable { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether document review document copy and paste is enabled.
        /// </summary>
        public bool IsCopyPasteable { get; set; }

        /// <summary>
        /// Gets or sets a value indicating whether document review document restructuring is enabled.
        /// </summary>
        public bool IsRestructureEnabled { get; set; }

        /// <summary>
        /// Gets or sets the message box error title.
        /// </summary>
        public string MessageBoxTitle { get { return this._messageBoxTitle; } set { this._messageBoxTitle = value; } }

        /// <summary>
        /// Trigger problem validation when the scripting macro is ready.
        /// </summary>
        public bool ScriptMacroRunning
        {
            // Reading has no side effects; only the setter can trigger validation.
            get
            {
                return this._scriptMacroRunning;
            }
            // Setting true while a folder is loaded runs a full UpdateProblems, including its
            // events; setting false only makes later ValidateRules calls return early.
            set
            {
                this._scriptMacroRunning = value;

                if (this._scriptMacroRunning && (this.XFolder != null))
                {
                    this.UpdateProblems();
                }
            }
        }

        /// <summary>
        /// Starts true, so validation runs unless a caller turns it off before loading a folder.
        /// </summary>
        private bool _scriptMacroRunning = true;

        /// <summary>
        /// An event that is raised before the Nodes are updated.
        /// Encapsulate any checks that are needed here.
        /// </summary>
        public event EventHandler BeforeProblemsUpdated;

        /// <summary>
        /// An event raised after problems were updated
        /// </summary>
        public event EventHandler<ProblemsUpdatedEventArgs> ProblemsUpdated;

        /// <summary>
        /// An event raised when rule validation for consistency checks is triggered
        /// </summary>
        public event EventHandler UpdateConsistencyRules;

        /// <summary>
        /// Determines if structure mode is readonly for at least one node.
        /// </summary>
        public bool IsPageStructureReadOnly(IEnumerable<INode> nodes)
        {
            // Batch nodes are ignored by OfType, and an empty sequence gives false.
            return nodes.OfType<DocReviewNode>().Any(node => node.IsPageStructureReadOnly);
        }

        /// <summary>
        /// Validate rules for the root XFolder.
        /// </summary>
        public virtual void ValidateRules()
        {
            // An early return leaves _numberOfProblems at whatever the last successful run
            // produced.
            if (!ScriptMacroRunning)
            {
                return; //script macro is not yet ready (see SetActiveProject in Views.ThumbnailBrowser)
            }
            try
            {
                // The level-0 folder definition validates the loaded root folder, and its return
                // value becomes the problem count.
                this._numberOfProblems = this._cscProject.get_FolderByLevel(0).ValidateRules(this.XFolder);//validate running consistency rules here, whenever review pane is opened

                // The document recount below runs only when someone handles
                // UpdateConsistencyRules, since those handlers may flag further documents.
                if (UpdateConsistencyRules != null)
                {
                    UpdateConsistencyRules(this, EventArgs.Empty);
                    // Only documents directly in XFolder.DocInfos are counted, not those in
                    // subfolders; a document counts when it is a problem and not forced valid.
                    var nCountProblemDocs = 0;
                    for (int i = 0; i < this.XFolder.DocInfos.Count; i++)
                    {
                        if (!this.XFolder.DocInfos[i].DocumentReview.ForceValid && this.XFolder.DocInfos[i].DocumentReview.IsProblem)
                            nCountProblemDocs++;

                    }

                    // Takes the larger count; for example, validator 1 and three flagged documents
                    // give 3.
                    if (nCountProblemDocs > this._numberOfProblems)
                        this._numberOfProblems = nCountProblemDocs;
                }
            }
            catch (Exception ex)
            {
                // Errors are shown, not rethrown, so callers such as UpdateProblems go on to sync
                // the node flags.
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
            }
        }

        /// <summary>
        /// Loads list of all class names.
        /// </summary>
        private void InitializeClassNameList()
        {
            // Passing true keeps only classes shown in keying modules.
            this._classNameList = this.GetClassNameList(true);
        }

        /// <summary>
        /// Evaluates whether a document is deletable.
        /// </summary>
        /// <returns></returns>
        private bool IsDocumentDeletable()
        {
            // Deletion has to be switched on globally before any count check.
            if (!this.IsDeletable)
            {
                return false;
            }
            // Total document count.
            if (this.XFolder.GetTotalDocumentCount() <= 1)
            {
                // With one document or none in the whole folder tree, document deletion is
                // disabled.
                return false;
            }
            // In mark mode, deletion is offered only while at least one document node is selected.
            if (IsMarkMode)
            {
                return this.Nodes.OfType<DocReviewNode>().Any(o => o.IsSelected);
            }
            return true;
        }

        /// <summary>
        /// Evaluates whether a document is copypasteable.
        /// </summary>
        /// <returns></returns>
        private bool IsObjCopyPasteable()
        {
            return this.IsCopyPasteable;
        }

        /// <summary>
        /// Evaluates whether forcing is allow.
        /// </summary>
        /// <returns></returns>
        private bool IsForcingAllowed()
        {
            // Read from the project setting each time, so a project change is picked up by nodes
            // created afterwards.
            return (this.Project.DocumentReviewAllowForce);
        }

        /// <summary>
        /// Evaluates whether displaying confidence is allowed.
        /// </summary>
        /// <returns></returns>
        public bool IsDisplayConfidenceAllowed
        {
            get
            {
                return this.Project.DocumentReviewShowConfidence;
            }
        }

        /// <summary>
        /// Evaluates whether automatic navigation is allowed.
        /// </summary>
        /// <returns></returns>
        public AutoNavMode AutoNavigation
        {
            get
            {
                // Navigation is off when the project flag is cleared; any mode other than Legacy
                // maps to Default.
                if (!this.Project.DocumentReviewAutomaticNavigation)
                {
                    return AutoNavMode.Disabled;
                }
                if (this.Project.DocumentReviewAutomaticNavigationMode != CscAutoNavMode.Legacy)
                {
                    return AutoNavMode.Default;
                }
                return AutoNavMode.Legacy;
            }
        }

        /// <summary>
        /// Evaluates whether a page is deletable.
        /// </summary>
        /// <returns></returns>
        private bool IsPageDeletable()
        {
            // Page deletion also depends on the global switch first.
            if (!this.IsDeletable)
            {
                return false;
            }

            // Any total other than exactly one document, including zero, leaves pages deletable.
            if (this.XFolder.GetTotalDocumentCount() != 1)
            {
                return true;
            }
            // With exactly one document and subfolders present, that document is looked up as the
            // first entry of the first subfolder.
            if (this.XFolder.Folders.Count > 0)
            {
                if (this.XFolder.Folders[0].DocInfos.Count == 0)
                {
                    // An empty first subfolder gives no document to check, so pages are not
                    // deletable.
                    return false;
                }
                else
                {
                    var docInfo = this.XFolder.Folders[0].DocInfos[0];

                    // The last remaining page of the only document can't be deleted: PageCount 1
                    // gives false, PageCount 3 gives true.
                    return !(docInfo.PageCount == 1);
                }
            }

            // Without subfolders, the only document sits directly in the root folder.
            var docInfoSingle = this.XFolder.DocInfos[0];

            return !(docInfoSingle.PageCount == 1);
        }

        /// <summary>
        /// Gets a list of class names defined in the project.
        /// </summary>
        /// <param name="bFilterByVisibleClasses">If <c>true</c> classes for non-delayed
        /// recognition are are filtered out</param>
        /// <returns>A sorted list of class names defined in the project.</returns>
        private List<string> GetClassNameList(bool bFilterByVisibleClasses)
        {
            var classNames = new List<string>();

            // Walks the project classes by index, from 0 to ClassCount - 1.
            for (var i = 0; i < this._cscProject.ClassCount; i++)
            {
                var cscClass = this._cscProject.get_ClassByIndex(i);

                if (bFilterByVisibleClasses)
                {
                    // When filtering, only classes flagged ShowInKeyingModules are added;
                    // otherwise every class is added.
                    if (cscClass.ShowInKeyingModules)
                    {
                        classNames.Add(cscClass.Name);
                    }
                }
                else
                {
                    classNames.Add(cscClass.Name);
                }
            }

            // Sorted with the default string comparer, so the order follows the current culture.
            classNames.Sort();

            return classNames;
        }

        /// <summary>
        /// Returns the cached list itself when it already holds the name; otherwise it returns a
        /// new sorted copy with the name added, and the cache is unchanged. It returns null when no
        /// project or no cache exists. Example: cache [A, C] and name B give a new list [A, B, C].
        /// </summary>
        private List<string> GetClassNameListIncludingClassName(string className)
        {
            if (this._cscProject == null || this._classNameList == null)
            {
                return null;
            }

            if (this._classNameList.Contains(className))
            {
                return this._classNameList;
            }
            else
            {
                // The capacity is one larger than the cache to leave room for the extra name.
                var newList = new List<string>(this._classNameList.Count + 1);
                foreach (var name in this._classNameList)
                {
                    newList.Add(name);
                }
                newList.Add(className);
                newList.Sort();
                return newList;
            }
        }

        /// <summary>
        /// Expands all nodes.
        /// </summary>
        public void ExpandAll()
        {
            // Only document nodes are expanded; the batch node is left as it is.
            foreach (INode node in this.Nodes)
            {
                if (node is DocReviewNode)
                {
                    (node as DocReviewNode).Expand();
                }
            }
        }

        /// <summary>
        /// Collapses all nodes.
        /// </summary>
        public void CollapseAll()
        {
            foreach (INode node in this.Nodes)
            {
                if (node is DocReviewNode)
                {
                    (node as DocReviewNode).Collapse();
                }
            }
        }
        /// <summary>
        /// docIndex is a zero-based document index, so its node sits at docIndex + 1. The new
        /// document takes the trailing pages of that node: with 5 images and a new PageCount of 2,
        /// the offset is 3 and images 3 and 4 move to the new node, which is inserted directly
        /// after it at docIndex + 2.
        /// </summary>
        public void Split(int docIndex, CscXDocInfo oNewXDocInfo)
        {
            var docReviewNode = this.Nodes[docIndex + 1] as DocReviewNode;
            // A position that does not hold a document node ends the split without changes.
            if (docReviewNode == null) { return; }

            // The new document info already states how many pages were split off.
            int pageCountOfNewDoc = oNewXDocInfo.PageCount;

            int existingPageCount = docReviewNode.ImageList.Items.Count;

            // The split pages are assumed to be the last ones in the source node's image list.
            int indexOffsetInImageCollection = existingPageCount - pageCountOfNewDoc;

            var docImages = new DocReviewImage[pageCountOfNewDoc];
            for (int i = 0; i < pageCountOfNewDoc; i++)
            {
                docImages[i] = docReviewNode.ImageList.Items[i + indexOffsetInImageCollection] as DocReviewImage;
            }

            // The pages are taken out of the source node before the new node is built around the
            // same image objects.
            docReviewNode.RemovePages(indexOffsetInImageCollection, pageCountOfNewDoc);

            // Create a new child node
            var defaultClassName = Resources.DefaultExtractionClassName;
            // Class ID -1 marks an unresolved class; the name falls back to the default extraction
            // class resource.
            var classId = -1;
            if (!String.IsNullOrEmpty(oNewXDocInfo.ExtractionClass))
            {
                defaultClassName = oNewXDocInfo.ExtractionClass;
                // An unknown class name keeps ID -1 while still using the extraction class name.
                var cscClass = this._cscProject.get_ClassByName(defaultClassName);
                if (cscClass != null)
                {
                    classId = cscClass.ClassID;
                }
            }

            // The new node gets IsDeletable for both deletability arguments, false for suggested
            // and unconfident class, and starts expanded in the current mark mode.
            var node = new DocReviewNode(oNewXDocInfo, defaultClassName, classId, false, false, this.IsDeletable, this.IsDeletable, docImages, this.IsRestructureEnabled, this.IsForcingAllowed(),
                this.IsDisplayConfidenceAllowed, this.IsCopyPasteable) { IsExpanded = true, IsMarkMode = this.IsMarkMode };
            // The source node's flags are recomputed because document and page counts have
            // changed.
            docReviewNode.IsDocumentDeletable = this.IsDocumentDeletable();
            docReviewNode.IsPageDeletable = this.IsPageDeletable();
            this.Nodes.Insert(docIndex + 2, node);

            // Render the child node into thumbnails
            if (!docReviewNode.AllImagesLoaded)
            {
                // Thumbnails are re-rendered only if the source node had not finished loading its
                // images; either way the new node is then marked as fully loaded.
                RefreshPages(node);
            }
            node.AllImagesLoaded = true;

            // Selects and scrolls to the new node, then revalidates, since the split changes which
            // documents fail rules.
            node.SelectNodeAndImage(false);
            node.TreeParent.ScrollNodeIntoView(node);
            this.UpdateProblems();
        }

        /// <summary>
        /// Moves all of the source node's images into the destination node and removes the source
        /// node. The insert position is the destination's page count minus the source's: with 5 and
        /// 2, the images go in at index 3, the last two slots of a five-page document.
        /// </summary>
        public void Merge(DocReviewNode sourceNode, DocReviewNode destinationNode, bool updateProblems = false)
        {
            if (sourceNode == null)
            {
                throw new ArgumentNullException("sourceNode");
            }
            if (destinationNode == null)
            {
                throw new ArgumentNullException("destinationNode");
            }

            // Cast throws when ToArray runs if any list item is not a DocReviewImage.
            var sourceNodeImages = sourceNode.ImageList.Items.Cast<DocReviewImage>();
            var firstIndexToInsert = destinationNode.XDocInfo.PageCount - sourceNode.XDocInfo.PageCount;
            destinationNode.InsertPages(sourceNodeImages.ToArray(), firstIndexToInsert, true);

            this.Nodes.Remove(sourceNode);
            // The merged document is selected at its first page.
            destinationNode.SelectedPageIndex = 0;
            destinationNode.SelectNodeAndImage(true);
            destinationNode.IsDocumentDeletable = this.IsDocumentDeletable();
            destinationNode.IsPageDeletable = this.IsPageDeletable();
            // Revalidation is opt-in, so callers that merge several documents can validate once at
            // the end.
            if (updateProblems)
            {
                this.UpdateProblems();
            }
        }

        /// <summary>
        /// Both indexes are document indexes; 1 is added because the batch node occupies list
        /// position 0.
        /// </summary>
        public void MoveDocument(int oldIndex, int newIndex)
        {
            // Document nodes are children of the root node.
            // Document indexes therefore start at 1 in the UI.
            this.Nodes.Move(oldIndex + 1, newIndex + 1);
        }

        /// <summary>
        /// Static shortcut that forces a full page refresh of the given node.
        /// </summary>
        public static void RefreshPages(DocReviewNode sourceDocNode)
        {
            sourceDocNode.RefreshPages(true);
        }

        public DocReviewNode InsertDocument(DocReviewNode destDocNode, CscXDocInfo sourceDoc)
        {
            var classId = -1;
            var isUnconfidentClass = sourceDoc.IsClassificationUnconfident;
            // The class name and the suggested and unconfident state all come from the document's
            // classification result.
            var classFromClsResult = sourceDoc.GetClassNameFromClsResult(this._cscProject);
            var isSuggestedClass = sourceDoc.IsSuggestedClass(this._cscProject);

            var cscClass = this._cscProject.get_ClassByName(classFromClsResult);
            if (cscClass != null)
            {
                classId = cscClass.ClassID;
            }

            // Deletability is evaluated before the node is added, from the folder's counts.
            var docReviewNode = new DocReviewNode(sourceDoc, classFromClsResult, classId, isSuggestedClass, isUnconfidentClass, this.IsDocumentDeletable(), this.IsPageDeletable(), null, IsRestructureEnabled, this.IsForcingAllowed(),
                this.IsDisplayConfidenceAllowed, this.IsObjCopyPasteable()) { IsMarkMode = IsMarkMode };

            // insert after the destNode
            this.Nodes.Insert(this.Nodes.IndexOf(destDocNode) + 1, docReviewNode);

            // Each page thumbnail of the new node is drawn right away.
            for (int i = 0; i < docReviewNode.ImageList.Items.Count; i++)
            {
                docReviewNode.RedrawThumbnail(i);
            }

            return docReviewNode;
        }

        public void MovePages(DocReviewNode sourceDocNode, DocReviewNode targetDocNode, IDataObject pageData, int targetPageIndex)
        {
            // The drag data carries a single DocReviewImage; when it carries none, nothing is
            // moved.
            var docImage = pageData.GetData(typeof(DocReviewImage));

            if (docImage != null)
            {
                DocReviewImage[] docArray = new DocReviewImage[1];
                docArray[0] = docImage as DocReviewImage;

                // A source node without document info is only removed from the list, with no page
                // removal.
                if (sourceDocNode.XDocInfo != null)
                {
                    // XDocInfo is null when updating thumbnails after a different process (e.g. export) is finished
                    sourceDocNode.RemovePages(docArray);

                    // A source left with no pages loses its document info and disappears from the
                    // list.
                    if (sourceDocNode.FileNames.Count == 0)
                    {
                        sourceDocNode.XDocInfo = null;
                        this.Nodes.Remove(sourceDocNode);
                    }
                }
                else
                {
                    this.Nodes.Remove(sourceDocNode);
                }

                targetDocNode.InsertPages(docArray, targetPageIndex, false);

                // Computed once after the move and applied to both nodes, since both depend on
                // folder-wide counts.
                bool isDocumentDeletable = this.IsDocumentDeletable();
                bool isPageDeletable = this.IsPageDeletable();

                sourceDocNode.IsDocumentDeletable = isDocumentDeletable;
                sourceDocNode.IsPageDeletable = isPageDeletable;

                targetDocNode.IsDocumentDeletable = isDocumentDeletable;
                targetDocNode.IsPageDeletable = isPageDeletable;

                // Labels are refreshed because they reflect the changed page counts.
                sourceDocNode.DocumentLabelUI.Content = sourceDocNode.DocumentLabel;
                targetDocNode.DocumentLabelUI.Content = targetDocNode.DocumentLabel;

                // Selects the page just inserted in the target node.
                targetDocNode.ImageList.SelectedIndex = targetPageIndex;
                targetDocNode.SelectNodeAndImage(false);

                UpdateProblems();
            }
        }

        /// <summary>
        /// Returns true when forcing may go ahead. The project's script can veto it by setting the
        /// ref flag, and an exception also blocks it and returns false.
        /// </summary>
        public bool RaiseEventBeforeForceDocument(Galtarix.Cascade.XDoc.CscXDocInfo xDocInfo)
        {
            var disableForcing = false;

            try
            {
                this._cscProject.RaiseEventBeforeOverrideDocumentProblem(xDocInfo, ref disableForcing);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
                return false;
            }

            return !disableForcing;
        }

        /// <summary>
        /// Same veto pattern for restoring a document's problem state.
        /// </summary>
        public bool RaiseEventBeforeUnForceDocument(Galtarix.Cascade.XDoc.CscXDocInfo xDocInfo)
        {
            var disableForcing = false;

            try
            {
                this._cscProject.RaiseEventBeforeRestoreDocumentProblem(xDocInfo, ref disableForcing);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
                return false;
            }

            return !disableForcing;
        }

        /// <summary>
        /// Same veto pattern for overriding a folder's problem.
        /// </summary>
        public bool RaiseEventBeforeForceFolder(Galtarix.Cascade.XDoc.CscXFolder xFolder)
        {
            var disableForcing = false;

            try
            {
                this._cscProject.RaiseEventBeforeOverrideFolderProblem(xFolder, ref disableForcing);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
                return false;
            }

            return !disableForcing;
        }

        /// <summary>
        /// Same veto pattern for restoring a folder's problem state.
        /// </summary>
        public bool RaiseEventBeforeUnForceFolder(Galtarix.Cascade.XDoc.CscXFolder xFolder)
        {
            var disableForcing = false;

            try
            {
                this._cscProject.RaiseEventBeforeRestoreFolderProblem(xFolder, ref disableForcing);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
                return false;
            }

            return !disableForcing;
        }

        /// <summary>
        /// Returns true to disable the custom menu. With no root folder, the menu is disabled
        /// without calling the script.
        /// </summary>
        public bool RaiseEventBeforeCustomMenuDropDown(string menuName, CscXFolder rootXFolder, int docIndex, int pageIndex)
        {
            if (rootXFolder == null)
            {
                return true;
            }

            var disable = false;

            try
            {
                // The script handler runs inside the folder's ExecuteWithFolderAccessDenied
                // wrapper, writing into the captured local.
                rootXFolder.ExecuteWithFolderAccessDenied(() => this._cscProject.RaiseEventBeforeCustomMenuDropDown(menuName, rootXFolder, docIndex, pageIndex,
                     ref disable));
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
            }

            // After an exception, the flag keeps whatever value the handler had set before
            // failing, which is false if it set nothing.
            return disable;
        }

        public void RaiseEventCustomMenuClicked(string menuName, CscXFolder xRootFolder, int docIndex, int pageIndex, bool bDocSelected, ref bool bMustRefreshUi)
        {
            // A ref parameter can't be captured by a lambda, so the flag goes through a local and
            // is copied back at the end.
            var localMustRefreshUi = bMustRefreshUi;
            try
            {
                if (docIndex < 0)
                {
                    // A negative document index skips the script call and leaves bMustRefreshUi
                    // unchanged.
                    return;     //exception for menu item clicked from annotation ctx menu with no page selected
                }

                xRootFolder.ExecuteWithFolderAccessDenied(() => this._cscProject.RaiseEventCustomMenuClicked(menuName, xRootFolder, docIndex, pageIndex, bDocSelected,
                    ref localMustRefreshUi));
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
            }

            // The result is written back even when the handler threw.
            bMustRefreshUi = localMustRefreshUi;
        }

        public void RaiseEventAnnotationSaved(CscXFolder rootXFolder, CscXDocument xDoc, int antIndex)
        {
            // A negative annotation index means no target, so the script is not called.
            if (antIndex < 0)
            {
                return;  //exception for after annotation saved from annotation ctx menu with no page selected
            }

            try
            {
                rootXFolder.ExecuteWithFolderAccessDenied(() => this._cscProject.RaiseEventAnnotationSaved(xDoc, antIndex));
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
            }
        }

        public void UpdateNodesAfterSorting(ObservableCollection<INode> sortedList)
        {
            // The current collection is cleared before the reference is swapped, so sortedList has
            // to be a different collection instance.
            this.Nodes.Clear();
            this.Nodes = sortedList;
        }

        public void RaiseEventAnnotationCreated(CscXFolder rootXFolder, CscXDocument xDoc, int antIndex)
        {
            // Same guard as RaiseEventAnnotationSaved, for newly created annotations.
            if (antIndex < 0)
            {
                return;  //exception for after annotation saved from annotation ctx menu with no page selected
            }

            try
            {
                rootXFolder.ExecuteWithFolderAccessDenied(() => this._cscProject.RaiseEventAnnotationCreated(xDoc, antIndex));
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, this._messageBoxTitle, MessageBoxButton.OK, MessageBoxImage.Hand);
            }
        }

        public void DeleteDocument(DocReviewNode node)
        {
            this.Nodes.Remove(node);

            // When deletion is switched off globally, the remaining flags can't change, so nothing
            // else is updated.
            if (!this.IsDeletable)
            {
                return; // no need to process lines below, property can't change
            }

            // After removal, list position 1 holds the first remaining document node.
            var firstNode = this.Nodes[1] as DocReviewNode;

            if (firstNode == null)
            {
                return;
            }

            // The first document can't be merged into a previous one.
            firstNode.IsMergeable = false;
            // NodeCount includes the batch node, so 2 means a single document remains; its
            // document deletion is then disabled and page deletability is recomputed.
            firstNode.IsDocumentDeletable = this.NodeCount != 2;
            if (this.NodeCount == 2)
            {
                firstNode.IsPageDeletable = this.IsPageDeletable();
            }
        }

        public void DeletePage(DocReviewNode node)
        {
            // Only the page flag needs recomputing after a page deletion.
            node.IsPageDeletable = this.IsPageDeletable();
        }

        /// <summary>
        /// Returns null for nodes that are not documents; otherwise the class list is guaranteed to
        /// contain the document's current class.
        /// </summary>
        public List<string> GetClassNameListForDocument(INode node)
        {
            var docNode = node as DocReviewNode;
            if (docNode != null)
            {
                return this.GetClassNameListIncludingClassName(docNode.DocumentClass);
            }

            return null;
        }

        /// <summary>
        /// Has to run before InitialiseTree, which reads the project's classes.
        /// </summary>
        public void SetProject(CscProject cscProject)
        {
            this._cscProject = cscProject;
        }

        public List<string> DocumentClassNames
        {
            get
            {
                // Also null before any InitialiseTree has built the list.
                if (this._cscProject == null)
                {
                    return null;
                }

                return this._classNameList;
            }
        }

        /// <summary>
        /// Copied into each node when it is created here, and read by IsDocumentDeletable.
        /// </summary>
        public bool IsMarkMode { get; set; }

        /// <summary>
        /// Recomputes the class data from the classification result; an unresolved result gives ID
        /// -1 and an empty name.
        /// </summary>
        public void RefreshDoc(CscXDocInfo docInfo, DocReviewNode node)
        {
            var isSuggestedClass = docInfo.IsSuggestedClass(this._cscProject);
            var isUnconfidentClass = docInfo.IsClassificationUnconfident;
            var clsResult = docInfo.GetClassFromClsResult(this._cscProject);

            var classId = -1;
            var name = string.Empty;
            if (clsResult != null)
            {
                classId = clsResult.ClassID;
                name = clsResult.Name;
            }

            node.RefreshNode(docInfo, name, classId, isSuggestedClass, isUnconfidentClass);
        }

        /// <summary>
        /// If there is no folder in active project, Nodes will be null and document review panel is empty.
        /// </summary>
        public void InitialiseTree(CscXFolder xFolder)
        {
            // Initialize list of document classes.
            this.InitializeClassNameList();
            // The class list is rebuilt even for a null folder; in that case Nodes and XFolder
            // keep their previous values.
            if (xFolder == null)
            {
                return;
            }
            this.XFolder = xFolder;

            // Validation runs before any node exists, updating the problem count.
            this.ValidateRules();

            // A new collection replaces the old one, with the batch node always first.
            this.Nodes = new ObservableCollection<INode> { new DocReviewBatchNode(xFolder, this._cscProject.DocumentReviewAllowForce) };

            // Restructuring is allowed only for a folder without subfolders.
            this.IsRestructureEnabled = (xFolder.Folders.Count == 0);

            // One node per global document index, from 0 to GetTotalDocumentCount() - 1, so list
            // position i + 1 matches global index i.
            for (int nDocIndex = 0; nDocIndex < xFolder.GetTotalDocumentCount(); nDocIndex++)
            {
                var oCscDocInfo = xFolder.GetDocInfoByGlobalIndex(nDocIndex);
                var isSuggestedClass = oCscDocInfo.IsSuggestedClass(this._cscProject);
                var isUnconfidentClass = oCscDocInfo.IsClassificationUnconfident;

                var classId = -1;
                var name = string.Empty;
                var clsResult = oCscDocInfo.GetClassFromClsResult(this._cscProject);
                if (clsResult != null)
                {
                    classId = clsResult.ClassID;
                    name = clsResult.Name;
                }

                var node = new DocReviewNode(oCscDocInfo, name, classId, isSuggestedClass, isUnconfidentClass, this.IsDocumentDeletable(), this.IsPageDeletable(), null,
                    this.IsRestructureEnabled, this.IsForcingAllowed(), this.IsDisplayConfidenceAllowed, this.IsObjCopyPasteable()) { IsMarkMode = IsMarkMode };
                this.Nodes.Add(node);
            }
        }

        public void RejectDocument(DocReviewNode node)
        {
            // Nodes that are not in the list are ignored.
            if (this.Nodes.Contains(node))
            {
                node.IsRejected = true;
            }
        }

        public void UnRejectDocument(DocReviewNode nodeToChange)
        {
            if (this.Nodes.Contains(nodeToChange))
            {
                nodeToChange.IsRejected = false;
            }
        }

        public INode GetFirstProblemNode()
        {
            // Can return the batch node if the folder itself has problems.
            return this.Nodes.FirstOrDefault(child => child.IsProblem);
        }

        public DocReviewBatchNode GetBatchNode()
        {
            // Returns null when position 0 does not hold a batch node.
            return Nodes[0] as DocReviewBatchNode;
        }
        #region Getting nodes

        /// <summary>
        /// The next document or folder node after the supplied node.
        /// </summary>
        public INode GetNextDocument(INode startNode)
        {
            if (startNode == null)
            {
                // With no start node, navigation begins at the first document and throws if it is
                // missing.
                return GetFirstDocument();
            }

            var docNode = startNode as DocReviewNode;

            if (docNode != null)
            {
                // Moves by GlobalIndex, not by list position; the last document returns itself.
                var candidateNode = NodeFromGlobalIndex(docNode.GlobalIndex + 1);

                if (candidateNode != null)
                {
                    return candidateNode;
                }

                // because it's the last Document node, return that instead; this simulates 'Next' button in mail room/scan
                return startNode;
            }

            if (startNode is DocReviewBatchNode)
            {
                // From the batch node, navigation goes to the first document; any other node type
                // gives null.
                return GetFirstDocument();
            }
            return null;
        }

        /// <summary>
        /// The previous document or folder node from the supplied node.
        /// </summary>
        public INode GetPreviousDocument(INode startNode)
        {
            if (startNode == null)
            {
                // With no start node, navigation begins at the last document.
                return GetLastDocument();
            }

            var docNode = startNode as DocReviewNode;

            if (docNode != null)
            {
                // The first document returns itself rather than stepping back to the batch node.
                var candidateNode = this.NodeFromGlobalIndex(docNode.GlobalIndex - 1);

                if (candidateNode != null)
                {
                    return candidateNode;
                }

                // because it's the first Document node, return the same instead; this simulates 'Previous' button in mail room/scan
                return startNode;
            }

            return null; // because it's the first Folder node
        }

        /// <summary>
        /// The first document node in the batch.
        /// </summary>
        public DocReviewNode GetFirstDocument()
        {
            // A valid batch requires at least one document.
            DocReviewNode candidateNode = NodeFromGlobalIndex(0);

            // Throws ArgumentException when no node has global index 0.
            if (candidateNode == null)
            {
                throw new ArgumentException("xFolder does not contain a document with global index 0.");
            }

            return candidateNode;
        }

        /// <summary>
        /// Returns the parent BatchNode of a Node
        /// </summary>
        /// <param name="startNode"></param>
        /// <returns></returns>
        public DocReviewBatchNode GetParentFolder(INode startNode)
        {
            // Finds startNode by Equals, then walks back to the nearest batch node and selects it.
            // Returns null when startNode is not in the list or no batch node precedes it, for
            // example for the batch node at position 0.
            for (int i = 0; i < Nodes.Count; i++)
            {
                if (startNode.Equals(Nodes[i]))
                {
                    for (int j = i - 1; j >= 0; j--)
                    {
                        if (Nodes[j] is DocReviewBatchNode)
                        {
                            var folder = (DocReviewBatchNode)Nodes[j];
                            folder.SelectNode();
                            return folder;
                        }
                    }
                }
            }
            return null;
        }

        /// <summary>
        /// The last document node in the batch.
        /// </summary>
        public DocReviewNode GetLastDocument()
        {
            // The last global index is the total minus one; 4 documents give 3.
            var firstNodeIndex = this.XFolder.GetTotalDocumentCount() - 1;
            DocReviewNode candidateNode = NodeFromGlobalIndex(firstNodeIndex);

            if (candidateNode == null)
            {
                throw new ArgumentException(string.Format("xFolder does not contain a document with global index {0}.", firstNodeIndex));
            }

            return candidateNode;
        }

        /// <summary>
        /// Find the next problem node after the selected node.
        /// </summary>
        public INode GetNextProblemDocument(INode startNode)
        {
            // Returns null when no tree has been built.
            if (this.Nodes == null)
            {
                return null;
            }

            for (int n = 0; n < this.Nodes.Count; n++)
            {
                // Searches forward from startNode's position, selecting the first later problem
                // node and raising its ImageChanged event; null means no later problem exists.
                if (startNode.Equals(this.Nodes[n]))
                {
                    for (int i = n + 1; i < this.Nodes.Count; i++)
                    {
                        if (this.Nodes[i].IsProblem)
                        {
                            ((DocReviewNode)Nodes[i]).SelectNodeAndImage(false);

                            // fire event to redraw the annotation markers
                            if (((DocReviewNode)Nodes[i]).ImageChanged != null)
                            {
                                ((DocReviewNode)Nodes[i]).ImageChanged(this, EventArgs.Empty);
                            }

                            return this.Nodes[i];
                        }
                    }
                }
            }

            return null; //indicates that we found the last problem doc
        }

        /// <summary>
        /// Find the previous problem node before the selected node.
        /// </summary>
        public INode GetPreviousProblemDocument(INode startNode)
        {
            // Searches backward from startNode's position; the batch node at position 0 can be
            // reached and is selected through IsSelected.
            for (int n = 0; n < Nodes.Count; n++)
            {
                if (startNode.Equals(Nodes[n]))
                {
                    for (int i = n - 1; i >= 0; i--)
                    {
                        if (Nodes[i].IsProblem)
                        {
                            var result = Nodes[i];

                            if (result is DocReviewBatchNode)
                            {
                                var batchNode = ((DocReviewBatchNode)result);
                                batchNode.IsSelected = true;
                            }
                            else if (result is DocReviewNode)
                            {
                                // Document nodes are selected and their annotation markers
                                // redrawn.
                                var docNode = ((DocReviewNode)result);

                                docNode.SelectNodeAndImage(false);

                                // fire event to redraw the annotation markers
                                if (docNode.ImageChanged != null)
                                {
                                    docNode.ImageChanged(this, EventArgs.Empty);
                                }
                            }
                            return Nodes[i];
                        }
                    }
                }
            }

            return null; //indicates that we found the first problem doc
        }

        public DocReviewNode NodeFromGlobalIndex(int globalIndex)
        {
            // Linear search that returns null when no document has the index.
            return this.Nodes.OfType<DocReviewNode>().FirstOrDefault(docNode => docNode.GlobalIndex == globalIndex);
        }
        #endregion

        public void CloseProject()
        {
            // The folder is closed first, while the project reference is still set.
            this.CloseXFolder();
            this._cscProject = null;

            if (this._classNameList == null)
            {
                return;
            }

            // Cleared in place, so any caller still holding this list from DocumentClassNames sees
            // it empty.
            this._classNameList.Clear();
        }

        public void CloseXFolder()
        {
            if (this.Nodes != null)
            {
                // Clearing first lets observers of the old collection see it emptied before the
                // reference is dropped.
                this.Nodes.Clear();
                this.Nodes = null;
            }

            if (this.XFolder != null)
            {
                this.XFolder = null;
            }
        }

        public static string GetProblemString(INode node)
        {
            // Nodes that are not problems, and node types other than document and batch, give an
            // empty string.
            var problemString = string.Empty;
            var docNode = node as DocReviewNode;
            if (docNode != null)
            {
                if (!docNode.IsProblem)
                {
                    return problemString;
                }
                var xDocInfo = docNode.XDocInfo;
                // With more than one failure, a newline follows each added text until the last
                // index is reached. Example: failures A and B give A, a newline, then B; a single
                // failure adds no newline.
                var problemCount = xDocInfo.DocumentReview.RuleFailures.Count > 1;
                for (int i = 0; i < xDocInfo.DocumentReview.RuleFailures.Count; i++)
                {
                    // Texts already contained in the string, even as a substring of an earlier
                    // failure, are skipped.
                    if (!problemString.Contains(xDocInfo.DocumentReview.RuleFailures[i]))
                    {
                        problemString += xDocInfo.DocumentReview.RuleFailures[i];

                        if (i + 1 == xDocInfo.DocumentReview.RuleFailures.Count)
                            problemCount = false;

                        if (problemCount)
                            problemString += Environment.NewLine;
                    }
                }
            }
            else if (node is DocReviewBatchNode)
            {
                if (!((DocReviewBatchNode)node).IsProblem)
                {
                    return problemString;
                }

                var xFolder = ((DocReviewBatchNode)node).XFolder;
                // The same joining rules are applied to the folder's rule failures.
                var problemCount = xFolder.DocumentReview.RuleFailures.Count > 1;
                for (int i = 0; i < xFolder.DocumentReview.RuleFailures.Count; i++)
                {
                    if (!problemString.Contains(xFolder.DocumentReview.RuleFailures[i]))
                    {
                        problemString += xFolder.DocumentReview.RuleFailures[i];

                        if (i + 1 == xFolder.DocumentReview.RuleFailures.Count)
                            problemCount = false;

                        if (problemCount)
                            problemString += Environment.NewLine;
                    }
                }
            }
            return problemString;
        }

        /// <summary>
        /// Order: BeforeProblemsUpdated lets handlers adjust rules, validation runs, node flags are
        /// synced, and ProblemsUpdated reports the result with the autoNav hint. Nodes must exist,
        /// so a folder has to be loaded first.
        /// </summary>
        public void UpdateProblems(bool autoNav = false)
        {
            // Trigger event permitting custom checks on XFolder rules
            if (this.BeforeProblemsUpdated != null)
            {
                this.BeforeProblemsUpdated(this, EventArgs.Empty);
            }

            this.ValidateRules();

            foreach (var child in this.Nodes)
            {
                var docNode = child as DocReviewNode;

                if (docNode != null)
                {
                    // A forced-valid document is never shown as a problem, whatever the validation
                    // found.
                    docNode.IsForced = docNode.XDocInfo.DocumentReview.ForceValid;
                    docNode.IsProblem = !docNode.IsForced && docNode.XDocInfo.DocumentReview.IsProblem;
                }
                else if (child is DocReviewBatchNode)
                {
                    var folderNode = (DocReviewBatchNode)child;
                    // The folder node follows the same rule as the documents.
                    folderNode.IsForced = folderNode.XFolder.DocumentReview.ForceValid;
                    folderNode.IsProblem = !folderNode.IsForced && folderNode.XFolder.DocumentReview.IsProblem;
                }
            }

            // Trigger event to display problems
            if (this.ProblemsUpdated != null)
            {
                this.ProblemsUpdated(this, new ProblemsUpdatedEventArgs(autoNav));
            }
        }

        public void ExpandProblemDocuments()
        {
            // Expand all problem documents, and load the images.
            foreach (var child in this.Nodes)
            {
                if (child.IsProblem && child is DocReviewNode)
                {
                    var docNode = child as DocReviewNode;
                    // Expanding a problem document triggers loading its images.
                    docNode.IsExpanded = true; // causes image loading to occur
                }
            }
        }

        /// <summary>
        /// Auto navigation result: Disabled when the project flag is off, Legacy for the legacy
        /// project mode, and Default for any other mode.
        /// </summary>
        public enum AutoNavMode
        {
            Disabled,
            Legacy,
            Default
        }
    }
}
