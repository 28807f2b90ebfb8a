using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Galtarix.Cascade.XDoc;
using Galtarix.DocumentReview.Interfaces;

namespace Galtarix.DocumentReview.Classes
{
    /// <summary>
    /// The node of a document in the review tree (WPF): its label (number and class), the class selection, its
    /// page thumbnails (ImageList) and the context menu with its move items. It carries the document's review
    /// state: selected, expanded, problem, rejected, forced, being copied or cut, and what the operator may do.
    /// </summary>
    public class DocReviewNode : UserControl, INode
    {
        private bool _isProblem;
        private bool _isExpanded;
        private bool _isSelected;
        private bool _isRejected;
        private bool _isForced;
        private string _problemText = string.Empty;
        private string _documentClass;
        private readonly StackPanel _header = new StackPanel { Orientation = Orientation.Horizontal };

        /// <summary>The node that was selected when a class change began (static: one per tree).</summary>
        public static INode SelectedInstance { get; set; }

        /// <summary>Raised (by the tree or the model) when a page image of the node changed.</summary>
        public EventHandler ImageChanged;

        public event PropertyChangedEventHandler PropertyChanged;

        public DocReviewNode(CscXDocInfo xDocInfo, string className, int classId, bool isClassSuggested, bool isClassUnconfident,
            bool isDocumentDeletable, bool isPageDeletable, DocReviewImage[] images, bool isRestructureEnabled, bool isForcingAllowed,
            bool isDisplayConfidenceAllowed, bool isCopyPasteable)
        {
            ImageList = new ListBox();
            DocumentLabelUI = new Label();
            DocumentClassSelectionComboBox = new ClassSelectionComboBox { Visibility = Visibility.Collapsed };
            MoveToBeginMenuItem = new MenuItem { Header = Properties.Resources.MoveToBeginMenuItem };
            MoveUpMenuItem = new MenuItem { Header = Properties.Resources.MoveUpMenuItem };
            MoveDownMenuItem = new MenuItem { Header = Properties.Resources.MoveDownMenuItem };
            MoveToEndMenuItem = new MenuItem { Header = Properties.Resources.MoveToEndMenuItem };
            FileNames = new List<string>();
            PageNumberToCopy = -1;
            IsRestructureEnabled = isRestructureEnabled;
            IsForceable = isForcingAllowed;
            IsDisplayConfidenceAllowed = isDisplayConfidenceAllowed;
            IsCopyPasteable = isCopyPasteable;
            IsDocumentDeletable = isDocumentDeletable;
            IsPageDeletable = isPageDeletable;
            IsMergeable = true;
            RefreshNode(xDocInfo, className, classId, isClassSuggested, isClassUnconfident);

            _header.Children.Add(DocumentLabelUI);
            _header.Children.Add(DocumentClassSelectionComboBox);
            var panel = new StackPanel();
            panel.Children.Add(_header);
            panel.Children.Add(ImageList);
            Content = panel;
            ContextMenu = new ContextMenu { ItemsSource = new[] { MoveToBeginMenuItem, MoveUpMenuItem, MoveDownMenuItem, MoveToEndMenuItem } };
            ImageList.SelectionChanged += (sender, e) => SelectedPageIndex = ImageList.SelectedIndex;

            if (images != null) InsertPages(images, 0, false);
            else RefreshPages();
        }

        #region document

        public CscXDocInfo XDocInfo { get; set; }

        public int GlobalIndex { get { return XDocInfo.GlobalIndex; } }

        public string DocumentClass
        {
            get { return _documentClass; }
            set
            {
                _documentClass = value;
                DocumentLabelUI.Content = DocumentLabel;
                OnPropertyChanged("DocumentClass");
            }
        }

        public int ClassId { get; private set; }
        public bool IsClassSuggested { get; set; }
        public bool IsClassConfident { get; set; }

        /// <summary>The label of the document: its number in the batch and its class.</summary>
        public string DocumentLabel
        {
            get { return string.Format("{0}: {1}", GlobalIndex + 1, DocumentClass); }
        }

        /// <summary>The image files of the document's pages, one per page.</summary>
        public List<string> FileNames { get; private set; }

        /// <summary>The document's class and classification state from its document info.</summary>
        public void RefreshNode(CscXDocInfo xDocInfo, string className, int classId, bool isClassSuggested, bool isClassUnconfident)
        {
            XDocInfo = xDocInfo;
            ClassId = classId;
            IsClassSuggested = isClassSuggested;
            IsClassConfident = !isClassUnconfident;
            IsConfirmable = isClassSuggested || isClassUnconfident;
            DocumentClass = className;
        }

        /// <summary>The operator confirms the class shown: the node no longer offers to confirm it.</summary>
        public void ConfirmSelectedClass()
        {
            IsClassSuggested = false;
            IsClassConfident = true;
            IsConfirmable = false;
            UserActed = true;
            OnPropertyChanged("IsConfirmable");
        }

        public bool IsPageStructureReadOnly { get { return XDocInfo.IsPageStructureReadOnly; } }

        /// <summary>The document before this one in its folder is read-only (merging into it is refused).</summary>
        public bool IsPreviousNodeReadOnly
        {
            get
            {
                int index = XDocInfo.IndexInFolder;
                return index > 0 && XDocInfo.ParentFolder.DocInfos[index - 1].IsPageStructureReadOnly;
            }
        }

        #endregion

        #region state

        public bool IsProblem
        {
            get { return _isProblem; }
            set { _isProblem = value; OnPropertyChanged("IsProblem"); }
        }

        public string ProblemText
        {
            get { return _problemText; }
            set { _problemText = value ?? string.Empty; ToolTip = _problemText.Length > 0 ? _problemText : null; OnPropertyChanged("ProblemText"); }
        }

        public bool IsExpanded
        {
            get { return _isExpanded; }
            set { _isExpanded = value; ImageList.Visibility = value ? Visibility.Visible : Visibility.Collapsed; OnPropertyChanged("IsExpanded"); }
        }

        public bool IsSelected
        {
            get { return _isSelected; }
            set { _isSelected = value; Background = value ? SystemColors.HighlightBrush : Brushes.Transparent; OnPropertyChanged("IsSelected"); }
        }

        public bool IsRejected
        {
            get { return _isRejected; }
            set { _isRejected = value; DocumentLabelUI.Foreground = value ? Brushes.Red : SystemColors.ControlTextBrush; OnPropertyChanged("IsRejected"); }
        }

        public bool IsForced
        {
            get { return _isForced; }
            set { _isForced = value; OnPropertyChanged("IsForced"); }
        }

        public bool IsMarkMode { get; set; }
        public bool IsBeingCopied { get; set; }
        public bool IsBeingCut { get; set; }
        public bool UserActed { get; set; }
        public bool ConsistencyChecked { get; set; }
        public bool AllImagesLoaded { get; set; }
        public bool IsConfirmable { get; set; }
        public bool IsForceable { get; private set; }
        public bool IsMergeable { get; set; }
        public bool IsDocumentDeletable { get; set; }
        public bool IsPageDeletable { get; set; }
        public bool IsRestructureEnabled { get; private set; }
        public bool IsDisplayConfidenceAllowed { get; private set; }
        public bool IsCopyPasteable { get; private set; }

        /// <summary>The page that a copy takes (-1: the whole document).</summary>
        public int PageNumberToCopy { get; set; }

        /// <summary>Confirming the class is offered while it is suggested or unconfident.</summary>
        public bool EnableConfirm { get { return IsConfirmable && !IsPageStructureReadOnly; } }

        #endregion

        #region pages

        /// <summary>The thumbnails of the document's pages, one DocReviewImage each.</summary>
        public ListBox ImageList { get; private set; }

        public Label DocumentLabelUI { get; private set; }

        public ClassSelectionComboBox DocumentClassSelectionComboBox { get; private set; }

        /// <summary>The class picked in the node's class selection, or null when none is picked.</summary>
        public string DocumentClassComboBoxSelectedValue { get { return DocumentClassSelectionComboBox.SelectedItem as string; } }

        public MenuItem MoveToBeginMenuItem { get; private set; }
        public MenuItem MoveUpMenuItem { get; private set; }
        public MenuItem MoveDownMenuItem { get; private set; }
        public MenuItem MoveToEndMenuItem { get; private set; }

        /// <summary>The tree that shows the node.</summary>
        public DocReviewTree TreeParent { get; set; }

        public int SelectedPageIndex
        {
            get { return ImageList.SelectedIndex; }
            set
            {
                if (ImageList.SelectedIndex != value) ImageList.SelectedIndex = value;
                PageNumberToCopy = value;
                OnPropertyChanged("SelectedPageIndex");
            }
        }

        public bool IsPageSelected { get { return ImageList.SelectedIndex >= 0; } }

        /// <summary>Makes the thumbnails again from the document's pages (reloading their images if asked).</summary>
        public void RefreshPages(bool reload = false)
        {
            ImageList.Items.Clear();
            FileNames.Clear();
            for (int i = 0; i < XDocInfo.PageCount; i++)
            {
                string file = XDocInfo.GetImageFilename(i);
                FileNames.Add(file);
                var image = new DocReviewImage(file, 0, 0, i);
                if (reload) image.Reload();
                ImageList.Items.Add(image);
            }
            AllImagesLoaded = reload;
        }

        public void InsertPages(DocReviewImage[] images, int index, bool reload)
        {
            for (int i = 0; i < images.Length; i++)
            {
                ImageList.Items.Insert(Math.Min(index + i, ImageList.Items.Count), images[i]);
                FileNames.Insert(Math.Min(index + i, FileNames.Count), images[i].FileName);
                if (reload) images[i].Reload();
            }
            Renumber();
        }

        public void RemovePages(int index, int count)
        {
            for (int i = 0; i < count && index < ImageList.Items.Count; i++)
            {
                ImageList.Items.RemoveAt(index);
                if (index < FileNames.Count) FileNames.RemoveAt(index);
            }
            Renumber();
        }

        public void RemovePages(int index)
        {
            RemovePages(index, 1);
        }

        public void RemovePages(DocReviewImage[] images)
        {
            foreach (var image in images)
            {
                int index = ImageList.Items.IndexOf(image);
                if (index >= 0) RemovePages(index, 1);
            }
        }

        /// <summary>Loads the thumbnail of a page again (after it was rotated or replaced).</summary>
        public void RedrawThumbnail(int pageIndex)
        {
            var image = pageIndex >= 0 && pageIndex < ImageList.Items.Count ? ImageList.Items[pageIndex] as DocReviewImage : null;
            if (image == null) return;
            image.Reload();
            ImageList.Items.Refresh();
        }

        public void DeselectImage()
        {
            ImageList.SelectedIndex = -1;
            PageNumberToCopy = -1;
        }

        /// <summary>Selects the node in its tree, with its current page (or its first when asked).</summary>
        public void SelectNodeAndImage(bool isDocToSelect = false)
        {
            if (isDocToSelect || ImageList.SelectedIndex < 0) ImageList.SelectedIndex = ImageList.Items.Count > 0 ? 0 : -1;
            if (TreeParent != null) TreeParent.SelectTreeViewItem(this);
            else IsSelected = true;
        }

        public void Expand()
        {
            IsExpanded = true;
        }

        public void Collapse()
        {
            IsExpanded = false;
        }

        /// <summary>The move items of the context menu: a document cannot move past the start or the end.</summary>
        public void SetMoveMenuEnabledState()
        {
            int index = XDocInfo.IndexInFolder, count = XDocInfo.ParentFolder.DocInfos.Count;
            MoveToBeginMenuItem.IsEnabled = MoveUpMenuItem.IsEnabled = IsRestructureEnabled && index > 0;
            MoveDownMenuItem.IsEnabled = MoveToEndMenuItem.IsEnabled = IsRestructureEnabled && index < count - 1;
        }

        /// <summary>With several documents selected only the moves stay on the menu.</summary>
        public void SetCrudMultiSelectionMenu()
        {
            foreach (var item in new[] { MoveToBeginMenuItem, MoveUpMenuItem, MoveDownMenuItem, MoveToEndMenuItem })
                item.Visibility = IsRestructureEnabled ? Visibility.Visible : Visibility.Collapsed;
        }

        private void Renumber()
        {
            for (int i = 0; i < ImageList.Items.Count; i++)
                ((DocReviewImage)ImageList.Items[i]).PageIndex = i;
        }

        #endregion

        private void OnPropertyChanged(string name)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
        }
    }

    /// <summary>The node of the batch (the root folder) at the top of the review tree.</summary>
    public class DocReviewBatchNode : UserControl, INode
    {
        private bool _isProblem;
        private bool _isSelected;
        private string _problemText = string.Empty;

        public event PropertyChangedEventHandler PropertyChanged;

        public DocReviewBatchNode(CscXFolder xFolder, bool isForcingAllowed)
        {
            XFolder = xFolder;
            IsForceable = isForcingAllowed;
            Content = new Label { Content = Properties.Resources.BatchName };
        }

        public CscXFolder XFolder { get; private set; }

        public bool IsForceable { get; private set; }

        public bool IsForced { get; set; }

        public DocReviewTree TreeParent { get; set; }

        public bool IsProblem
        {
            get { return _isProblem; }
            set { _isProblem = value; PropertyChanged?.Invoke(this, new PropertyChangedEventArgs("IsProblem")); }
        }

        public string ProblemText
        {
            get { return _problemText; }
            set { _problemText = value ?? string.Empty; ToolTip = _problemText.Length > 0 ? _problemText : null; }
        }

        public bool IsSelected
        {
            get { return _isSelected; }
            set { _isSelected = value; Background = value ? SystemColors.HighlightBrush : Brushes.Transparent; }
        }

        /// <summary>The batch has no pages of its own.</summary>
        public int SelectedPageIndex
        {
            get { return -1; }
            set { }
        }

        public void SelectNode()
        {
            if (TreeParent != null) TreeParent.SelectTreeViewItem(this);
            else IsSelected = true;
        }
    }

    /// <summary>The thumbnail of a page: its image file, its page in the file, and its place in the document.</summary>
    public class DocReviewImage
    {
        private const int ThumbnailHeight = 120;

        public DocReviewImage(string fileName, int width, int height, int pageIndex)
        {
            FileName = fileName;
            Width = width;
            Height = height;
            PageIndex = pageIndex;
        }

        public string FileName { get; private set; }
        public int Width { get; private set; }
        public int Height { get; private set; }
        public int PageIndex { get; set; }

        /// <summary>The degrees the thumbnail is shown turned by.</summary>
        public int Angle { get; set; }

        public ImageSource Thumbnail { get; private set; }

        public bool IsThumbLoaded { get { return Thumbnail != null; } }

        /// <summary>Reads the thumbnail from the image file; a file that cannot be read gives none.</summary>
        public void Reload()
        {
            if (string.IsNullOrEmpty(FileName) || !File.Exists(FileName)) return;
            try
            {
                var bitmap = new BitmapImage();
                bitmap.BeginInit();
                bitmap.UriSource = new Uri(Path.GetFullPath(FileName));
                bitmap.DecodePixelHeight = ThumbnailHeight;
                bitmap.Rotation = (Rotation)((Angle / 90 % 4 + 4) % 4);
                bitmap.CacheOption = BitmapCacheOption.OnLoad;
                bitmap.EndInit();
                bitmap.Freeze();
                Thumbnail = bitmap;
            }
            catch (Exception ex) when (ex is IOException || ex is NotSupportedException || ex is ArgumentException)
            {
                Thumbnail = null;
            }
        }
    }

    /// <summary>The class selection of a document node (a combo box shown on demand).</summary>
    public class ClassSelectionComboBox : ComboBox
    {
        /// <summary>The drop-down that changes the class has the keyboard focus.</summary>
        public bool IsChangeClassDropDownFocused { get { return IsKeyboardFocusWithin; } }

        /// <summary>Acts as if the key were pressed in the combo box (Delete clears the text typed).</summary>
        public void SimulateKeyPress(Key key)
        {
            if (key == Key.Delete || key == Key.Back) Text = string.Empty;
        }
    }

    /// <summary>A node (or page) dragged in the review tree and dropped on another.</summary>
    public class DataDropTreeEventArgs : CancelEventArgs
    {
        public IDataObject dragData { get; set; }
        public DocReviewNode dragSource { get; set; }
        public DocReviewNode dragTarget { get; set; }
        public bool dropDocumentBefore { get; set; }
        public int targetPageIndex { get; set; }
    }

    /// <summary>The kinds of thumbnail export (nothing exports thumbnails here).</summary>
    public static class ThumbnailExporter
    {
        public enum ExportType
        {
        }
    }
}
