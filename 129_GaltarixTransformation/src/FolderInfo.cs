/*
 * Represents one row of a folders DataTable as a node in a batch tree, with its documents and
 * subfolders, and handles moving, copying, splitting and reordering them. Documents live in one
 * observable list shared by all folders of the subset. A folder's documents are the entries whose
 * ParentFolderID equals its id, ordered by SequenceNumber, so moving a document means changing
 * that id and number and re-adding it. Subfolders and child nodes are built lazily. Modification
 * is tracked by three flags that a document-set save resets. Dispose must run to detach the
 * handlers the constructor attaches.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Xml.Linq;
using Galtarix.Cascade.XDoc;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
	public class FolderInfo : BatchTreeItem, IDisposable
	{
		public event EventHandler<EventArgs.ItemMovedEventArgs<IDocument>> DocumentMoved;
		public event EventHandler<EventArgs.ItemMovedEventArgs<FolderInfo>> FolderMoved;
		public event System.EventHandler NewDocumentCollection;
		/// <summary>
		/// Keeps the subscribers so InitializeDocumentCollection can attach them to a new
		/// collection. The add and remove accessors also forward each handler to the current
		/// collection, so _folderDocuments must be set before anyone subscribes.
		/// </summary>
		DocumentCollection.BeforeDocumentRemovedDelegate _documentsBeforeDocumentRemoved;
		public event DocumentCollection.BeforeDocumentRemovedDelegate DocumentsBeforeDocumentRemoved
		{
			add { _documentsBeforeDocumentRemoved += value; _folderDocuments.BeforeDocumentRemoved += value; }
			remove { _documentsBeforeDocumentRemoved -= value; _folderDocuments.BeforeDocumentRemoved -= value; }
		}

		#region Folder data fields
		/// <summary>
		/// Replaced in the constructor. The two caches below start at sentinels: -1 is what
		/// FolderID returns for a deleted or detached row it never read, and long.MinValue means
		/// ParentFolderID has not been read yet.
		/// </summary>
		long _folderId = Constants.RootFolderID;
		long _cachedFolderId = -1;
		long _cachedParentFolderId = long.MinValue;
		#endregion

		readonly IDocumentSubSet _parentDocumentSubSet;
		IDocumentCollection _folderDocuments;
		FolderCollection _subFolders;
		readonly DataRow _folderDataRow;
		readonly DataTable _foldersTable;
		/// <summary>
		/// Built from the shared list, this folder's sorted snapshot and its id. Its
		/// DocumentsCollection is the list that MoveDocumentToIndex reorders.
		/// </summary>
		readonly ICollectionObserver _folderDoccumentsCollectionObserver;
		readonly ObservableCollection<IDocument> _subsetDocuments;
		FolderSubNodesCollection _subNodesCollection;
		/// <summary>
		/// IsModified is the OR of these three flags: collection changes, modified documents, and
		/// an explicit set through the IsModified setter.
		/// </summary>
		bool _isCollectionmodified;
		bool _areDocumentsModified;
		bool _isManuallySetmodified;
		private bool _valid;
		private bool _verified;

		/// <summary>
		/// The order matters: the row lookup, the sorted snapshot, the document collection and then
		/// the observer built on that same snapshot. The save subscription and the property-change
		/// connection made here are undone in Dispose.
		/// </summary>
		internal FolderInfo(DataTable foldersTable, IDocumentSubSet parentDocumentSubSet, ObservableCollection<IDocument> subsetDocuments, long folderId)
		{
			_folderDocuments = null;
			_subsetDocuments = subsetDocuments;
			_foldersTable = foldersTable;
			_folderId = folderId;

			_parentDocumentSubSet = parentDocumentSubSet;

			_folderDataRow = GetFolderDataRow(folderId);
			var sortedFolderDocuments = GetSortedFolderDocuments(folderId);
			InitializeDocumentCollection(sortedFolderDocuments);
			_folderDoccumentsCollectionObserver = new FolderDocumentsCollectionObserver(_subsetDocuments, sortedFolderDocuments, folderId);

			_parentDocumentSubSet.ParentDocumentSet.AfterDocumentSetSaved += OnAfterDocumentSetSaved;
			_parentDocumentSubSet.ConnectPropertyChangedEvent(this);

			var xmlRepr = FolderDataRow[Constants.Col_Document_XmlRepr];
			// Valid and Verified stay false unless the stored XML has a folder element with the
			// attribute equal to exactly "1"; for example, valid="true" leaves them false.
			if (FolderDataRow.RowState != DataRowState.Deleted &&
				xmlRepr != null && !Convert.IsDBNull(xmlRepr) &&
				!string.IsNullOrEmpty(xmlRepr.ToString()))
			{
				XElement element = XElement.Parse(xmlRepr.ToString());
				// DescendantsAndSelf finds the folder element whether it is the root or nested,
				// and the first match wins.
				XElement folderNode = element.DescendantsAndSelf(XName.Get("folder")).FirstOrDefault();
				if (folderNode != null)
				{
					var valid = folderNode.Attributes(XName.Get("valid")).FirstOrDefault();
					if (valid != null)
					{
						_valid = valid.Value == "1";
					}
					var verified = folderNode.Attributes(XName.Get("verify")).FirstOrDefault();
					if (verified != null)
					{
						_verified = verified.Value == "1";
					}
				}
			}
		}

		/// <summary>
		/// A full save clears all three flags. A selected-documents save clears the manual flag,
		/// re-derives the documents flag from the documents still modified, and keeps the
		/// collection flag. For any other save type the flags stay as they are, but the
		/// notification is still raised.
		/// </summary>
		private void OnAfterDocumentSetSaved(object sender, EventArgs.DocumentSetSaveEventArgs e)
		{
			if (e.SaveType == DocumentSetSaveType.SaveAll)
			{
				_isCollectionmodified = false;
				_areDocumentsModified = false;
				_isManuallySetmodified = false;
			}
			else if (e.SaveType == DocumentSetSaveType.SaveSelectedDocuments)
			{
				_areDocumentsModified = Documents.Any(doc => doc.Modified);
				_isManuallySetmodified = false;
			}
			OnPropertyChanged(() => IsModified);
		}

		/// <summary>
		/// Returns a new list, not a live view. OrderBy is stable, so documents with equal sequence
		/// numbers keep their order from the shared list.
		/// </summary>
		ObservableCollection<IDocument> GetSortedFolderDocuments(long folderId)
		{
			return new ObservableCollection<IDocument>(_subsetDocuments.Where(doc => doc.ParentFolderID == folderId).OrderBy(doc => doc.SequenceNumber));
		}

		/// <summary>
		/// Uses a DataTable.Select filter expression and returns null when no row matches.
		/// </summary>
		DataRow GetFolderDataRow(long folderId)
		{
			return _foldersTable.Select(Constants.Col_Folder_FolderID + " = " + folderId).FirstOrDefault();
		}

		/// <summary>
		/// Built once from SubFolders and Documents and then reused on every call.
		/// </summary>
		public override ICollection<IBatchTreeItem> GetChildNodes()
		{
			if (_subNodesCollection == null)
			{
				_subNodesCollection = new FolderSubNodesCollection(SubFolders, Documents);
			}
			return _subNodesCollection;
		}

		/// <summary>
		/// Depth-first and pre-order: a marked folder is returned without looking inside it, and
		/// the first marked one found wins. Returns null when none is marked.
		/// </summary>
		public FolderInfo RecursiveGetCutOrCopiedFolder()
		{
			if (IsCut || IsCopied)
			{
				return this;
			}
			foreach (var subFolder in SubFolders)
			{
				var result = subFolder.RecursiveGetCutOrCopiedFolder();
				if (result != null)
				{
					return result;
				}
			}
			return null;
		}

		/// <summary>
		/// Post-order: documents from subfolders come before this folder's own marked documents.
		/// </summary>
		public List<IDocument> RecursiveGetCutOrCopiedDocuments()
		{
			var result = new List<IDocument>();
			foreach (var subFolder in SubFolders)
			{
				result.AddRange(subFolder.RecursiveGetCutOrCopiedDocuments());
			}

			foreach (var doc in Documents)
			{
				if (doc.IsCut || doc.IsCopied)
				{
					result.Add(doc);
				}
			}

			return result;
		}

		public List<IPageInfo> RecursiveGetCutOrCopiedPages()
		{
			var result = new List<IPageInfo>();
			foreach (var subFolder in SubFolders)
			{
				result.AddRange(subFolder.RecursiveGetCutOrCopiedPages());
			}

			// Each document is cast to the concrete Document type to reach its Pages.
			foreach (Document doc in Documents)
			{
				result.AddRange(doc.Pages.Where(page => page.IsCut || page.IsCopied));
			}

			return result;
		}

		/// <summary>
		/// A leaf counts as 1, so a folder with one child that itself has one child returns 3.
		/// MaxFolderDepth returns 2 for the same tree because it counts levels below the folder.
		/// </summary>
		public int RecursiveGetSubtreeDepth()
		{
			var depthList = new List<int>();
			if (SubFolders.Any())
			{
				foreach (FolderInfo subfolder in SubFolders)
				{
					depthList.Add(subfolder.RecursiveGetSubtreeDepth());
				}
			}
			else
			{
				return 1;
			}
			return depthList.Max() + 1;
		}

		public bool IsModified
		{
			get { return _areDocumentsModified || _isCollectionmodified || _isManuallySetmodified; }
			// Only the manual flag changes here. Setting false still leaves IsModified true if
			// either of the other flags is set.
			set
			{
				if (_isManuallySetmodified == value)
					return;
				_isManuallySetmodified = value;
				OnPropertyChanged(() => IsModified);
			}
		}

		/// <summary>
		/// ItemChanged ORs into the flag, so it stays true until a save resets it. Deletions,
		/// additions and moves set the collection flag. Any other change type, such as Reset,
		/// throws.
		/// </summary>
		void OnListChanged(object sender, ListChangedEventArgs e)
		{
			if (e.ListChangedType == ListChangedType.ItemChanged)
			{
				_areDocumentsModified |= _folderDocuments[e.NewIndex].Modified;
			}
			else if (e.ListChangedType == ListChangedType.ItemDeleted)
			{
				_isCollectionmodified = true;
			}
			else if (e.ListChangedType == ListChangedType.ItemAdded)
			{
				_isCollectionmodified = true;
			}
			else if (e.ListChangedType == ListChangedType.ItemMoved)
			{
				_isCollectionmodified = true;
			}
			else
			{
				throw new InvalidOperationException();
			}

			OnPropertyChanged(() => IsModified);
		}

		internal DataRow FolderDataRow
		{
			get { return _folderDataRow; }
		}

		public FolderCollection SubFolders
		{
			// Created on first access from the shared table, this folder's id, the subset and the
			// shared document list.
			get { return _subFolders ?? (_subFolders = new FolderCollection(_foldersTable, _folderId, _parentDocumentSubSet, _subsetDocuments)); }
		}

		public IDocumentCollection Documents
		{
			get { return _folderDocuments; }
		}

		/// <summary>
		/// Called from the constructor, so NewDocumentCollection and the stored remove handlers can
		/// only be set if subscribers already exist.
		/// </summary>
		void InitializeDocumentCollection(ObservableCollection<IDocument> folderDocs)
		{
			_folderDocuments = new DocumentCollection(folderDocs, _folderId, _parentDocumentSubSet, false);
			OnPropertyChanged(() => Documents);
			if (NewDocumentCollection != null)
				NewDocumentCollection(this, new System.EventArgs());
			_folderDocuments.BeforeDocumentRemoved += _documentsBeforeDocumentRemoved;
			_folderDocuments.ListChanged += OnListChanged;
		}

		public string DisplayName
		{
			get
			{
				// A deleted row's current values cannot be read, so the name comes from the
				// Original version.
				if (FolderDataRow.RowState == DataRowState.Deleted)
				{
					return (string)FolderDataRow[Constants.Col_Folder_DisplayName, DataRowVersion.Original];
				}

				if (FolderDataRow.RowState == DataRowState.Detached)
				{
					// Detached rows, and rows with an empty name, fall back to the document set's
					// default name for this nesting level.
					return _parentDocumentSubSet.ParentDocumentSet.GetFolderDisplayNameByLevel(FolderLevel);
				}

				var result = FolderDataRow[Constants.Col_Folder_DisplayName] as string;

				if (string.IsNullOrEmpty(result))
				{
					result = _parentDocumentSubSet.ParentDocumentSet.GetFolderDisplayNameByLevel(FolderLevel);
				}

				return result;
			}
			set
			{
				// The comparison uses the raw column, not the getter, so assigning the level
				// default to a folder with no name stores that name explicitly and marks the
				// folder modified.
				var oldDispayName = FolderDataRow[Constants.Col_Folder_DisplayName] as string;
				if (oldDispayName != value)
				{
					FolderDataRow[Constants.Col_Folder_DisplayName] = value;
					IsModified = true;
					OnPropertyChanged(() => DisplayName);
				}
			}
		}

		public long FolderID
		{
			get
			{
				// Returns the last id it read. If the row was never read before being deleted or
				// detached, this is the initial -1.
				if (FolderDataRow.RowState == DataRowState.Deleted || FolderDataRow.RowState == DataRowState.Detached)
				{
					return _cachedFolderId;
				}
				try
				{
					_cachedFolderId = (long)FolderDataRow[Constants.Col_Folder_FolderID];
					return _cachedFolderId;
				}
				catch (Exception)
				{
					// -2 is returned when the column cannot be read as a long, for example when it
					// holds DBNull.
					return -2;
				}
			}
		}

		public bool IsRootFolder
		{
			get { return FolderID == Constants.RootFolderID; }
		}

		internal long ParentFolderID
		{
			get
			{
				// The value is cached after the first successful read. A failed read returns -2
				// without caching, so the next call tries again.
				if (_cachedParentFolderId == long.MinValue)
				{
					try
					{
						_cachedParentFolderId = (long)FolderDataRow[Constants.Col_Folder_ParentFolderID];
					}
					catch (Exception)
					{
						return -2;
					}
				}
				return _cachedParentFolderId;
			}
		}

		/// <summary>
		/// Updates the cache and the row together, so the cache does not keep a stale parent id.
		/// </summary>
		internal void InternalSetParentFolderID(long newValue)
		{
			_cachedParentFolderId = newValue;
			FolderDataRow[Constants.Col_Folder_ParentFolderID] = newValue;
		}

		public FolderInfo ParentFolder
		{
			get { return _parentDocumentSubSet.GetCachedFolderInfo(ParentFolderID); }
		}

		public int FolderLevel
		{
			// Recomputed recursively on each call: 0 when the parent lookup yields null, plus 1
			// for each ancestor above that.
			get { return ParentFolder == null ? 0 : ParentFolder.FolderLevel + 1; }
		}

		/// <summary>
		/// This is the number of documents that come before this folder's own documents in a flat
		/// depth-first order, where each folder's documents precede its subfolders. For example, if
		/// the root has 2 documents and subfolders A (3 documents in its subtree) and B, then A's
		/// offset is 0+2=2 and B's offset is 2+3=5.
		/// </summary>
		public int FlatOffset
		{
			get
			{
				if (ParentFolder == null)
				{
					return 0;
				}

				int result;
				var myIndex = ParentFolder.SubFolders.IndexOf(this);
				if (myIndex == 0)
				{
					result = ParentFolder.FlatOffset + ParentFolder.Documents.Count;
				}
				else
				{
					var previousSibling = ParentFolder.SubFolders[myIndex - 1];
					result = previousSibling.FlatOffset + previousSibling.AllDocumentsCount;
				}

				return result;
			}
		}

		public int AllDocumentsCount
		{
			get
			{
				var result = Documents.Count;
				foreach (var subFolder in SubFolders)
				{
					result += subFolder.AllDocumentsCount;
				}
				return result;
			}
		}

		/// <summary>
		/// 0 for a folder without subfolders; otherwise 1 more than the deepest subfolder.
		/// </summary>
		public int MaxFolderDepth
		{
			get
			{
				var result = 0;
				foreach (var subFolder in SubFolders)
				{
					result = Math.Max(result, subFolder.MaxFolderDepth + 1);
				}
				return result;
			}
		}

		public bool IsDeleted
		{
			get { return FolderDataRow.RowState == DataRowState.Deleted; }
		}


		/// <summary>
		/// The getter returns the stored XML with a dspname attribute set to the current
		/// DisplayName. Deleted rows and DBNull give an empty string.
		/// </summary>
		public string XmlRepresentation
		{
			get
			{
				if (FolderDataRow.RowState == DataRowState.Deleted)
				{
					return string.Empty;
				}

				if (Convert.IsDBNull(FolderDataRow[Constants.Col_Document_XmlRepr]))
				{
					return string.Empty;
				}

				string xmlRepr = (string)FolderDataRow[Constants.Col_Document_XmlRepr];
				string result = xmlRepr;
				//Prepend dspname attribute to cached XML because we need the current folder name for rule
				//processing purposes
				try
				{
					XElement element = XElement.Parse(xmlRepr);
					if (element.Name != Constants.FolderNodeName)
					{
						element = element.Descendants(Constants.FolderNodeName).FirstOrDefault();
					}
					element.SetAttributeValue(XName.Get("dspname"), DisplayName);
					result = element.ToString(SaveOptions.DisableFormatting);
				}
				catch (Exception)
				{
				}
				return result;

			}
			set
			{
				// Setting null or empty over DBNull is a no-op. Otherwise the value is written
				// only when it differs. This does not set IsModified.
				var noExistingXmlRepr = FolderDataRow[Constants.Col_Folder_XmlRepr] == DBNull.Value;
				if (noExistingXmlRepr && string.IsNullOrEmpty(value))
					return;

				if (noExistingXmlRepr || (string)FolderDataRow[Constants.Col_Folder_XmlRepr] != value)
				{
					FolderDataRow[Constants.Col_Folder_XmlRepr] = value;
					OnPropertyChanged(() => XmlRepresentation);
				}
			}
		}

		/// <summary>
		/// Valid and Verified hold in-memory values read once at construction. Setting them does
		/// not write to the row or XML and raises no notification.
		/// </summary>
		public bool Valid
		{
			get
			{
				return this._valid;
			}
			set
			{
				this._valid = value;
			}
		}
		public bool Verified
		{
			get
			{
				return this._verified;
			}
			set
			{
				this._verified = value;
			}
		}

		#region Document Mover members

		/// <summary>
		/// The input is copied to a list first, because moving documents changes collections that
		/// may be the source enumeration. After each move, DocumentMoved receives a 1-based count
		/// and the total, and a handler can set CancelFurtherProcessing to skip the rest.
		/// </summary>
		public void MoveDocumentsIntoFolder(IEnumerable<IDocument> documentsToMove, IDocument docToInsertBefore)
		{
			var movedDocs = new List<IDocument>(documentsToMove);
			var totalCount = movedDocs.Count;
			var numMoved = 0;
			foreach (var documentToMove in movedDocs)
			{
				++numMoved;
				MoveDocumentIntoFolder(documentToMove, docToInsertBefore);
				if (DocumentMoved != null)
				{
					var moveInfo = new EventArgs.ItemMovedEventArgs<IDocument>(documentToMove, numMoved, totalCount);
					DocumentMoved(this, moveInfo);
					if (moveInfo.CancelFurtherProcessing)
					{
						break;
					}
				}
			}
		}

		/// <summary>
		/// A null anchor appends. Within the same folder, removing the document shifts later
		/// positions left: with [a,b,c,d], moving a before c gives target 2, current 0, so index 1
		/// and the result [b,a,c,d]. From another folder, the document is first appended and then
		/// moved to the anchor's position.
		/// </summary>
		public void MoveDocumentIntoFolder(IDocument docToMove, IDocument docToInsertBefore)
		{
			if (docToInsertBefore == null)
			{
				MoveDocumentToEndOfFolder(docToMove);
			}
			else
			{
				var targetIndex = Documents.IndexOf(docToInsertBefore);
				if (targetIndex == -1)
				{
					throw new ArgumentException("MoveDocumentIntoFolder: docToInsertBefore is not a member of this folder.");
				}
				if (this == docToMove.ParentFolderInfo)
				{
					var currentIndex = Documents.IndexOf(docToMove);
					if (currentIndex < targetIndex)
					{
						MoveDocumentToIndex(docToMove, targetIndex - 1);
					}
					else
					{
						MoveDocumentToIndex(docToMove, targetIndex);
					}
				}
				else
				{
					MoveDocumentToEndOfFolder(docToMove);
					MoveDocumentToIndex(docToMove, Documents.IndexOf(docToInsertBefore));
				}
			}
		}

		/// <summary>
		/// For a document from another folder, the index may equal Count, which means append. The
		/// document is removed from the shared list, reassigned to this folder and re-added before
		/// it is positioned.
		/// </summary>
		public void MoveDocumentIntoFolder(IDocument documentToMove, int targetIndex)
		{
			if (this == documentToMove.ParentFolderInfo)
			{
				MoveDocumentToIndex(documentToMove, targetIndex);
			}
			else
			{

				if (targetIndex < 0 || targetIndex > Documents.Count)
				{
					throw new ArgumentOutOfRangeException("Invalid TargetIndex parameter in MoveDocumentIntoFolder");
				}
				_subsetDocuments.Remove(documentToMove);
				documentToMove.ParentFolderID = FolderID;
				_subsetDocuments.Add(documentToMove);

				MoveDocumentToIndex(documentToMove, targetIndex);
			}
		}

		public void MoveDocumentsToEndOfFolder(IEnumerable<IDocument> documentsToMove)
		{
			var movedDocs = new List<IDocument>(documentsToMove);
			var totalCount = movedDocs.Count;
			var numMoved = 0;
			// Each element is cast to the concrete Document type. Cancellation works as in
			// MoveDocumentsIntoFolder.
			foreach (Document documentToMove in movedDocs)
			{
				++numMoved;
				MoveDocumentToEndOfFolder(documentToMove);
				if (DocumentMoved != null)
				{
					var moveInfo = new EventArgs.ItemMovedEventArgs<IDocument>(documentToMove, numMoved, totalCount);
					DocumentMoved(this, moveInfo);
					if (moveInfo.CancelFurtherProcessing)
					{
						break;
					}
				}
			}
		}

		/// <summary>
		/// Each copy is inserted before the same anchor, so the copies keep their source order.
		/// </summary>
		public void CopyDocumentsIntoFolder(IEnumerable<IDocument> documentsToCopy, IDocument docToInsertBefore)
		{
			var docsToCopy = new List<IDocument>(documentsToCopy);
			foreach (var docToCopy in docsToCopy)
			{
				CopyDocumentIntoFolder(docToCopy, docToInsertBefore);
			}
		}

		public void CopyDocumentsToEndOfFolder(IEnumerable<IDocument> documentsToCopy)
		{
			var docsToCopy = new List<IDocument>(documentsToCopy);
			foreach (var docToCopy in docsToCopy)
			{
				CopyDocumentIntoFolder(docToCopy, null);
			}
		}

		/// <summary>
		/// The new folder is appended, named, and filled with copies of the documents and the
		/// snapshot of subfolders, and only then moved to targetIndex.
		/// </summary>
		public void CopySubfolderIntoFolder(FolderInfo folderToCopy, int targetIndex)
		{
			//changing targetIndex will change FolderToCopy enumeration
			//of subfolers, because the folderToCopy might copy to itself
			//that's why we need a defensive copy of the list.
			var subfoldersToCopy = new List<FolderInfo>(folderToCopy.SubFolders);
			var newSubfolder = SubFolders.AppendNewFolder();
			newSubfolder.DisplayName = folderToCopy.DisplayName;

			newSubfolder.CopyDocumentsIntoFolder(folderToCopy.Documents, null);
			foreach (var subfolder in subfoldersToCopy)
			{
				newSubfolder.CopySubfolderToEndOfFolder(subfolder);
			}
			MoveSubfolder(SubFolders.IndexOf(newSubfolder), targetIndex);

		}

		/// <summary>
		/// The name is copied only when the source row has one stored. A folder showing the level
		/// default therefore gets no explicit name. A RowNotInTableException (row removed from its
		/// table) is treated as no name.
		/// </summary>
		public void CopySubfolderToEndOfFolder(FolderInfo folderToCopy)
		{
			var subfoldersToCopy = new List<FolderInfo>(folderToCopy.SubFolders);
			var newSubfolder = SubFolders.AppendNewFolder();

			string folderDisplayName = string.Empty;
			try
			{
				folderDisplayName = folderToCopy.FolderDataRow[Constants.Col_Folder_DisplayName] as string;
			}
			catch (RowNotInTableException)
			{ }

			if (!string.IsNullOrEmpty(folderDisplayName))
				newSubfolder.DisplayName = folderToCopy.DisplayName;

			newSubfolder.CopyDocumentsIntoFolder(folderToCopy.Documents, null);
			foreach (var subfolder in subfoldersToCopy)
			{
				newSubfolder.CopySubfolderToEndOfFolder(subfolder);
			}
			MoveSubfolderToEndOfFolder(newSubfolder);
		}

		/// <summary>
		/// The target index is fixed before the copy is added. The copy is made from the source's
		/// XDocument, class name and confirmed state, registered with the subset, and positioned. A
		/// source that was not loaded before is unloaded afterwards.
		/// </summary>
		public void CopyDocumentIntoFolder(IDocument docToCopy, IDocument docToInsertBefore)
		{
			int targetIndex;
			if (docToInsertBefore == null)
			{
				targetIndex = Documents.Count;
			}
			else
			{
				targetIndex = Documents.IndexOf(docToInsertBefore);
				if (targetIndex == -1)
				{
					throw new ArgumentException("CopyDocumentIntoFolder: docToInsertBefore is not a member of this folder.");
				}
			}
			var isDocumentLoaded = docToCopy.IsDocumentLoaded;
			var newDoc = _parentDocumentSubSet.ParentDocumentSet.Add(docToCopy.XDocument, docToCopy.Classname, docToCopy.IsConfirmed);
			newDoc.ParentFolderID = FolderID;
			_parentDocumentSubSet.AddReference(newDoc);
			MoveDocumentToIndex(newDoc, targetIndex);
			if (!isDocumentLoaded)
			{
				docToCopy.UnloadDocument();
			}
		}
		/// <summary>
		/// The index must be from 1 to Count-1 so that both folders keep at least one document. For
		/// example, splitting 5 documents at 2 creates a sibling just before this folder holding
		/// documents 0 and 1, and this folder keeps 3. The root folder (level 0) cannot be split.
		/// </summary>
		public FolderInfo SplitBeforeDocument(int documentIndexToSplit)
		{
			if (documentIndexToSplit <= 0 || documentIndexToSplit >= Documents.Count)
				throw new ArgumentOutOfRangeException("documentIndexToSplit");

			if (FolderLevel == 0)
			{
				throw new InvalidOperationException("Cannot split the root folder.");
			}
			FolderInfo newFolder = this.ParentFolder.SubFolders.CreateFolderBeforeFolder(this);
			var docsToMove = new List<IDocument>(documentIndexToSplit);
			for (int i = 0; i < documentIndexToSplit; ++i)
			{
				docsToMove.Add(this.Documents[i]);
			}
			newFolder.MoveDocumentsToEndOfFolder(docsToMove);
			return newFolder;
		}

		#endregion

		#region Subfolder Mover members

		/// <summary>
		/// Same pattern as MoveDocumentsIntoFolder, using FolderMoved for progress and
		/// cancellation.
		/// </summary>
		public void MoveSubfoldersIntoFolder(IEnumerable<FolderInfo> subfoldersToMove, FolderInfo subfolderToInsertBefore)
		{
			var movedFolders = new List<FolderInfo>(subfoldersToMove);
			var totalCount = movedFolders.Count;
			var numMoved = 0;
			foreach (var subfolderToMove in movedFolders)
			{
				++numMoved;
				MoveSubfolderIntoFolder(subfolderToMove, subfolderToInsertBefore);
				if (FolderMoved != null)
				{
					var moveInfo = new EventArgs.ItemMovedEventArgs<FolderInfo>(subfolderToMove, numMoved, totalCount);
					FolderMoved(this, moveInfo);
					if (moveInfo.CancelFurtherProcessing)
					{
						break;
					}
				}
			}
		}

		/// <summary>
		/// Uses the same off-by-one adjustment for same-parent moves as MoveDocumentIntoFolder. A
		/// subfolder from another parent goes to the anchor's index through the int overload.
		/// </summary>
		public void MoveSubfolderIntoFolder(FolderInfo subfolderToMove, FolderInfo subfolderToInsertBefore)
		{
			if (subfolderToInsertBefore == null)
			{
				MoveSubfolderToEndOfFolder(subfolderToMove);
			}
			else
			{
				var targetIndex = SubFolders.IndexOf(subfolderToInsertBefore);
				if (targetIndex == -1)
				{
					throw new ArgumentException("MoveSubfolderIntoFolder: subfolderToInsertBefore is not a member of this folder.");
				}
				if (this == subfolderToMove.ParentFolder)
				{
					var currentIndex = SubFolders.IndexOf(subfolderToMove);
					if (currentIndex < targetIndex)
					{
						MoveSubfolder(currentIndex, targetIndex - 1);
					}
					else
					{
						MoveSubfolder(currentIndex, targetIndex);
					}
				}
				else
				{
					MoveSubfolderIntoFolder(subfolderToMove, targetIndex);
				}
			}
		}

		public void MoveSubfolderIntoFolder(FolderInfo subfolderToMove, int TargetIndex)
		{
			if (this == subfolderToMove.ParentFolder)
			{
				// in this case I just make a fast swap
				var fromIndex = SubFolders.IndexOf(subfolderToMove);
				MoveSubfolder(fromIndex, TargetIndex);
			}
			else
			{
				// The old flat offset and position are captured before the row moves. The range
				// check comes before the row is removed, so an invalid index changes nothing.
				var oldFlatOffset = subfolderToMove.FlatOffset;
				var oldFolder = subfolderToMove.ParentFolder;
				var oldIndex = oldFolder.SubFolders.IndexOf(subfolderToMove);
				if (TargetIndex < 0 || TargetIndex > SubFolders.Count)
				{
					throw new ArgumentOutOfRangeException("Invalid TargetIndex parameter in MoveSubfolderIntoFolder");
				}
				var folderDataRowToMove = oldFolder.SubFolders.InternalRemoveFolderDataRow(oldIndex);
				this.SubFolders.InternalInsertFolderDataRow(folderDataRowToMove, TargetIndex);

				var folderMovedForward = false;
				// Comparing the flat offsets before and after the move tells
				// AdjustDocumentIndexesInFlatList which direction to reorder the shared flat list.
				var newFlatOffset = subfolderToMove.FlatOffset;
				if (newFlatOffset > oldFlatOffset)
				{
					folderMovedForward = true;
				}
				SubFolders[TargetIndex].AdjustDocumentIndexesInFlatList(folderMovedForward);
			}
		}

		public void MoveSubfoldersToEndOfFolder(IEnumerable<FolderInfo> subfoldersToMove)
		{
			var movedFolders = new List<FolderInfo>(subfoldersToMove);
			var totalCount = movedFolders.Count;
			var numMoved = 0;

			foreach (FolderInfo subfolderToMove in movedFolders)
			{
				++numMoved;
				MoveSubfolderToEndOfFolder(subfolderToMove);
				if (FolderMoved != null)
				{
					var moveInfo = new EventArgs.ItemMovedEventArgs<FolderInfo>(subfolderToMove, numMoved, totalCount);
					FolderMoved(this, moveInfo);
					if (moveInfo.CancelFurtherProcessing)
					{
						break;
					}
				}
			}
		}

		/// <summary>
		/// Within the same parent the folder moves to the last index. From another parent, index
		/// Count appends it.
		/// </summary>
		public void MoveSubfolderToEndOfFolder(FolderInfo subfolderToMove)
		{
			if (this == subfolderToMove.ParentFolder)
			{
				var curIndex = SubFolders.IndexOf(subfolderToMove);
				MoveSubfolder(curIndex, SubFolders.Count - 1);
			}
			else
			{
				MoveSubfolderIntoFolder(subfolderToMove, SubFolders.Count);
			}
		}

		/// <summary>
		/// Both indices must name existing positions. After the reorder, the folder now at `to`
		/// repositions its subtree's documents in the subset's flat list.
		/// </summary>
		public void MoveSubfolder(int from, int to)
		{
			if (from < 0 || from >= SubFolders.Count)
			{
				throw new ArgumentOutOfRangeException("Invalid From parameter in MoveSubfolder");
			}
			if (to < 0 || to >= SubFolders.Count)
			{
				throw new ArgumentOutOfRangeException("Invalid To parameter in MoveSubfolder");
			}
			if (from == to)
				return;

			SubFolders.InternalMoveFolder(from, to);
			var movedForward = to > from;
			SubFolders[to].AdjustDocumentIndexesInFlatList(movedForward);
		}

		/// <summary>
		/// Moving forward: the target is the last flat position of the subtree, FlatOffset +
		/// AllDocumentsCount - 1, computed once. Every document of the subtree, own documents first
		/// and then subfolders depth-first, is moved to that one index. An empty subtree returns
		/// early. Moving back: each document goes to its own FlatIndex.
		/// </summary>
		internal void AdjustDocumentIndexesInFlatList(bool forwardMove, int insertIndex = -1)
		{
			if (forwardMove)
			{
				if (insertIndex == -1)
				{
					var numDocsInSubTree = AllDocumentsCount;
					if (numDocsInSubTree == 0)
						return;

					insertIndex = FlatOffset + numDocsInSubTree - 1;
				}

				foreach (Document document in Documents)
				{
					_parentDocumentSubSet.Documents.InternalMoveDocument(document, insertIndex);
				}

				foreach (FolderInfo subfolder in SubFolders)
				{
					subfolder.AdjustDocumentIndexesInFlatList(true, insertIndex);
				}
			}
			else
			{
				foreach (Document document in Documents)
				{
					_parentDocumentSubSet.Documents.InternalMoveDocument(document, document.FlatIndex);
				}

				foreach (FolderInfo subfolder in SubFolders)
				{
					subfolder.AdjustDocumentIndexesInFlatList(false);
				}
			}
		}

		#endregion


		/// <summary>
		/// Each level uses up one unit of depth. At 0, the documents of all descendant subfolders
		/// are appended to this folder and the subfolders are cleared. For example, a depth of 1
		/// from the root keeps the root's children and pulls the grandchildren's documents into
		/// them.
		/// </summary>
		internal void RepairFolderStructure(int maxAllowedFolderDepth)
		{
			if (maxAllowedFolderDepth > 0)
			{
				foreach (var subfolder in SubFolders)
				{
					subfolder.RepairFolderStructure(maxAllowedFolderDepth - 1);
				}
			}
			else
			{
				foreach (var subfolder in SubFolders)
				{
					MoveAllDocumentsIntoThisFolder(subfolder);
				}
				SubFolders.Clear();
			}
		}

		/// <summary>
		/// Each subfolder's own documents come before those of its subfolders.
		/// </summary>
		void MoveAllDocumentsIntoThisFolder(FolderInfo subfolder)
		{
			this.MoveDocumentsIntoFolder(subfolder.Documents, null);
			foreach (var subsubfolder in subfolder.SubFolders)
			{
				MoveAllDocumentsIntoThisFolder(subsubfolder);
			}
		}

		/// <summary>
		/// Default names depend on level, so folders at that level re-notify DisplayName. The
		/// recursion stops descending once it reaches the level.
		/// </summary>
		public void UpdateFolderDisplayNameAtLevel(int level)
		{
			if (FolderLevel == level)
			{
				OnPropertyChanged(() => DisplayName);
			}
			else
			{
				foreach (var subfolder in SubFolders)
				{
					subfolder.UpdateFolderDisplayNameAtLevel(level);
				}
			}
		}

		int GetDocumentsCountBeforeIncludingDocuments()
		{
			return GetDocumentsCountBefore() + Documents.Count;
		}

		/// <summary>
		/// Gives the same count as FlatOffset by another route: the whole subtrees of earlier
		/// siblings plus the parent's own count of documents before it and the parent's own
		/// documents, up the ancestor chain.
		/// </summary>
		public int GetDocumentsCountBefore()
		{
			var result = 0;
			if (ParentFolder != null)
			{
				var thisIndex = ParentFolder.SubFolders.IndexOf(this);
				for (var i = 0; i < thisIndex; ++i)
				{
					result += ParentFolder.SubFolders[i].AllDocumentsCount;
				}
				result += ParentFolder.GetDocumentsCountBeforeIncludingDocuments();

			}
			return result;
		}

		/// <summary>
		/// The index is counted across this folder's flat subtree. For example, with 2 own
		/// documents and subfolder A holding 3, index 3 becomes 1 inside A. An index past the end
		/// returns null.
		/// </summary>
		internal IDocument GetDocumentBySubFolderIndex(int subFolderIndex)
		{
			if (Documents.Count > subFolderIndex)
			{
				return Documents[subFolderIndex];
			}
			subFolderIndex -= Documents.Count;
			foreach (var subfolder in SubFolders)
			{
				var subFolderCount = subfolder.AllDocumentsCount;
				if (subFolderCount > subFolderIndex)
				{
					return subfolder.GetDocumentBySubFolderIndex(subFolderIndex);
				}
				subFolderIndex -= subFolderCount;
			}
			return null;
		}

		public void RemoveDocument(IDocument documentToRemove)
		{
			_subsetDocuments.Remove(documentToRemove);
		}

		/// <summary>
		/// Throws if the document is already in the shared list.
		/// </summary>
		public void AddDocument(IDocument documentToAdd)
		{
			if (_subsetDocuments.Contains(documentToAdd))
			{
				throw new InvalidOperationException();
			}
			documentToAdd.ParentFolderID = FolderID;
			_subsetDocuments.Add(documentToAdd);
		}

		/// <summary>
		/// The document must already be in the shared list. It is removed, given this folder's id
		/// and a sequence number past the current last document, and then re-added.
		/// </summary>
		public void MoveDocumentToEndOfFolder(IDocument documentToMove)
		{
			if (!_subsetDocuments.Contains(documentToMove))
			{
				throw new InvalidOperationException();
			}

			RemoveDocument(documentToMove);
			documentToMove.ParentFolderID = FolderID;
			documentToMove.SequenceNumber = GetEndSequenceNumber();
			_subsetDocuments.Add(documentToMove);
		}

		/// <summary>
		/// Relies on Documents being in sequence order. An empty folder gives 0 plus one step.
		/// </summary>
		long GetEndSequenceNumber()
		{
			long seqNo = 0;
			var lastIDocument = Documents.LastOrDefault();
			if (lastIDocument != null)
			{
				seqNo = lastIDocument.SequenceNumber;
			}
			var result = seqNo + Constants.SequenceStepSize;
			return result;
		}

		/// <summary>
		/// The new sequence number comes from the neighbours at the target position, and then the
		/// document is moved in the observer's list. For example, with sequence numbers 10, 20, 30,
		/// 40 for a, b, c, d, moving a to index 2 uses the neighbours at 2 and 3 (30 and 40), which
		/// gives 35 and the order [b,c,a,d].
		/// </summary>
		public void MoveDocumentToIndex(IDocument documentToMove, int newDocumentIndex)
		{
			if (Documents.IndexOf(documentToMove) == newDocumentIndex)
				return;

			if (newDocumentIndex == Documents.Count - 1)
			{
				documentToMove.SequenceNumber = GetEndSequenceNumber();
			}

			var folderDocuments = _folderDoccumentsCollectionObserver.DocumentsCollection;
			var oldIndex = folderDocuments.IndexOf(documentToMove);
			if (oldIndex < newDocumentIndex)
			{
				//newDocumentIndex + 1 because hole is really behind the insert element
				documentToMove.SequenceNumber = FindSequenceNumberBefore(newDocumentIndex + 1, folderDocuments);
			}
			else
			{
				//use index of element behind new position because hole is in front of the insert element
				documentToMove.SequenceNumber = FindSequenceNumberBefore(newDocumentIndex, folderDocuments);
			}
			_folderDoccumentsCollectionObserver.DocumentsCollection.Move(Documents.IndexOf(documentToMove), newDocumentIndex);
		}

		/// <summary>
		/// Returns a number between the entries at insertIndex-1 and insertIndex. At either end it
		/// goes one step beyond the edge entry. When the neighbours belong to different folders, it
		/// is one step below the following entry.
		/// </summary>
		static long FindSequenceNumberBefore(int insertIndex, ObservableCollection<IDocument> documents)
		{
			if (insertIndex == 0)
			{
				return documents[0].SequenceNumber - Constants.SequenceStepSize;
			}
			if (insertIndex == documents.Count)
			{
				return documents[documents.Count - 1].SequenceNumber + Constants.SequenceStepSize;
			}
			var beforeIndex = insertIndex - 1;
			var afterIndex = insertIndex;
			var beforeFolderId = documents[beforeIndex].ParentFolderID;
			var afterFolderId = documents[afterIndex].ParentFolderID;
			if (beforeFolderId != afterFolderId)
			{
				return documents[insertIndex].SequenceNumber - Constants.SequenceStepSize;
			}

			long beforeSeqNo = documents[beforeIndex].SequenceNumber;
			long afterSeqNo = documents[afterIndex].SequenceNumber;
			// With no gap (for example 20 and 21), every document of the following entry's folder
			// is renumbered 0, step, 2·step, and so on in list order. The midpoint is then taken
			// with integer division.
			if (afterSeqNo - beforeSeqNo <= 1) //no space between, make space!
			{
				long curSeqNo = 0;
				foreach (var document in documents)
				{
					var curFolderID = document.ParentFolderID;
					if (curFolderID == afterFolderId) //only change if child collection is involved
					{
						document.SequenceNumber = curSeqNo;
						curSeqNo += Constants.SequenceStepSize;
					}
				}
				beforeSeqNo = documents[beforeIndex].SequenceNumber;
				afterSeqNo = documents[afterIndex].SequenceNumber;
			}
			var sequenceNumber = (beforeSeqNo + afterSeqNo) / 2;
			return sequenceNumber;
		}

		/// <summary>
		/// Reverses the constructor's and InitializeDocumentCollection's subscriptions and disposes
		/// the document collection and the observer.
		/// </summary>
		public void Dispose()
		{
			if (_parentDocumentSubSet != null)
			{
				_parentDocumentSubSet.ParentDocumentSet.AfterDocumentSetSaved -= OnAfterDocumentSetSaved;
				_parentDocumentSubSet.DisconnectPropertyChangedEvent(this);
			}
			if (_folderDocuments != null)
			{
				_folderDocuments.BeforeDocumentRemoved -= _documentsBeforeDocumentRemoved;
				_folderDocuments.ListChanged -= OnListChanged;
				_folderDocuments.Dispose();
			}

			_folderDoccumentsCollectionObserver.Dispose();
		}
	}
}
