/*
 * Adapts an ActiveX document viewer and a ViewerViewModel to the IViewerLegacy contract. Viewer
 * zone and mouse events, and the view model's page and image events, are forwarded to whichever
 * IViewerObserver was last registered. CreateSelections clears the view model's selection list and
 * rebuilds it from the current XDocument: keyword boxes and special rectangles first, then boxes
 * chosen by HighlightMode and LocatorHighlightMode. Every builder reads the shared state
 * CurrentLocatorIndex, CurrentAlternativeIndex, CurrentAlternativeSubFieldIndex and
 * CurrentDisplayPage, and adds its boxes through AddSelection. The window members return fixed
 * values, while StartModal and EndModal hide the viewer pane around a modal form and keep a
 * floating pane's bounds in step with it.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows;
using System.Windows.Forms;
using System.Windows.Media;
using Infragistics.Windows.Controls;
using Infragistics.Windows.DockManager;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Locator;
using Galtarix.Memphis.Viewer;
using Galtarix.ProjectBuilder.Core.Services;
using Galtarix.ProjectBuilder.Core.ViewModels.Documents;
using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
using Galtarix.ProjectBuilder.DockManager;
using Galtarix.Shared.WPF.Classes;
using Galtarix.Shared.WPF.Services;
using Galtarix.Transformation.Interfaces;

using Color = System.Windows.Media.Color;
using Form = System.Windows.Forms.Form;
using Point = System.Drawing.Point;

namespace Galtarix.ProjectBuilder.Legacy
{
    /// <summary>
    /// Several IDocumentViewer members here are empty or return fixed values. The working parts are
    /// event forwarding, page display, selection building and the modal pane handling.
    /// </summary>
    public class DocumentViewerLegacy : IViewerLegacy
    {
        /// <summary>
        /// Used as the selection index for subfield, keyword and locator-subfield boxes, and as
        /// Selections.SelectedIndex in Icon and Subfields locator modes. This keeps those boxes
        /// apart from the alternative, row, column and cell indices that the other modes use.
        /// </summary>
        private const int LOCATOR_SELECTION_INDEX = Int32.MaxValue;
        /// <summary>
        /// Only a mouse-down whose button value equals this constant can raise WordsSelected.
        /// </summary>
        private const int LEFT_MOUSE = 1;

        private readonly AxMpsViewer _viewer;
        private readonly ViewerViewModel _viewModel;
        /// <summary>
        /// Stays null until SetViewerObserver is called, so every forwarding handler checks it
        /// before calling.
        /// </summary>
        private IViewerObserver _viewerObserver;
        /// <summary>
        /// Per-subfield colors, indexed by subfield position within an alternative. When the list
        /// is null or too short for an index, the caller's color is used instead.
        /// </summary>
        private List<System.Drawing.Color> _colors;
        /// <summary>
        /// Expected format is "R:G:B:page;left;top;width;height;tooltip|page;...". For example,
        /// "255:0:0:0;10;20;30;40;Total" gives one red box on page 0 at (10,20), 30 wide and 40
        /// high, with tooltip "Total".
        /// </summary>
        private string _specialRects;

        /// <summary>
        /// Default and selected colors used for locator alternatives and subfields.
        /// </summary>
        private readonly Color _defaultColor = Color.FromRgb(128, 128, 255);
        private readonly Color _defaultSelectedColor = Color.FromRgb(128, 255, 128);
        private readonly Color _keywordColor = Color.FromRgb(249, 158, 65);
        /// <summary>
        /// Table rows, columns and cells take _tableColor and _tableAlternatingColor as stripes,
        /// _tableHighlightingColor for the selected range and _tableBorderColor for a 1-pixel
        /// border.
        /// </summary>
        private readonly Color _tableColor = Color.FromRgb(253, 233, 146);
        private readonly Color _tableAlternatingColor = Color.FromRgb(249, 246, 211);
        private readonly Color _tableHighlightingColor = Color.FromRgb(243, 177, 66);
        private readonly Color _tableBorderColor = Color.FromRgb(0, 0, 0);

        /// <summary>
        /// A value of -1 means no locator, and every selection builder then draws nothing for
        /// locators.
        /// </summary>
        private int _locatorIndex = -1;
        /// <summary>
        /// True only while AddSelection is adding to the view model. OnViewerZoneAdded reads it to
        /// hold back zone-added notifications during that time.
        /// </summary>
        private bool _inAddMode;
        /// <summary>
        /// Captured by StartModal and restored by EndModal, so the two calls must be paired.
        /// </summary>
        private Visibility _visibilityAtModalStart;  

        /// <summary>
        /// Event handlers are attached here, before any observer exists. This is why each handler
        /// tolerates a null _viewerObserver.
        /// </summary>
        public DocumentViewerLegacy(AxMpsViewer viewer, ViewerViewModel vm)
        {
            _viewer = viewer;

            _viewer.MouseDownEvent += OnViewerMouseDown;
            _viewer.ZoneAdded += OnViewerZoneAdded;
            _viewer.ZoneMoved += OnViewerZoneMoved;
            _viewer.ZoneResized += OnViewerZoneResized;
            _viewer.ZoneDeleted2 += OnViewerZoneDeleted;
            _viewer.ZoneSelectionChanged += OnViewerZoneSelectionChanged;

            _viewModel = vm;
            _viewModel.ViewerPageChanged += OnViewModelViewerPageChanged;
            _viewModel.ViewerImageChanged += OnViewModelViewerImageChanged;
        }

        /// <summary>
        /// Resolved from the service locator on every access, not cached.
        /// </summary>
        private IDocSetService DocumentSetService => ServiceLocator.GetService<IDocSetService>();

        private void OnViewModelViewerImageChanged()
        {
            _viewerObserver?.ViewerImageChanged();
        }

        private void OnViewModelViewerPageChanged(int currentPage, int pageCount)
        {
            _viewerObserver?.ViewerPageChanged(currentPage, pageCount);
        }

        private void OnViewerZoneSelectionChanged(object sender, _IMpsViewerEvents_ZoneSelectionChangedEvent e)
        {
            _viewerObserver?.ViewerZoneSelected(e.zoneIndex, e.bSelected);
        }

        private void OnViewerZoneDeleted(object sender, _IMpsViewerEvents_ZoneDeleted2Event e)
        {
            _viewerObserver?.ViewerZoneDeleted(e.zoneIndex);
        }

        private void OnViewerZoneResized(object sender, _IMpsViewerEvents_ZoneResizedEvent e)
        {
            _viewerObserver?.ViewerZoneResized(e.zoneIndex);
        }

        private void OnViewerZoneMoved(object sender, _IMpsViewerEvents_ZoneMovedEvent e)
        {
            _viewerObserver?.ViewerZoneMoved(e.zoneIndex);
        }

        private void OnViewerZoneAdded(object sender, _IMpsViewerEvents_ZoneAddedEvent e)
        {
            // Zones added by the code itself through AddSelection are not reported to the observer
            // as if the user had added them.
            if (_viewerObserver != null && !_inAddMode)
            {
                _viewerObserver.ViewerZoneAdded(e.zoneIndex);
            }
        }

        #region IDocumentViewerProperties 

        public bool ContrastedHighlighting { get; set; }

        public int CurrentAlternativeIndex { get; set; }

        public int CurrentAlternativeSubFieldIndex { get; set; }

        /// <summary>
        /// Returns -1 when the view model has no page. No page index equals -1, so the
        /// page-filtered builders then draw nothing.
        /// </summary>
        public int CurrentDisplayPage
        {
            get
            {
                if (_viewModel.Page == null)
                {
                    return -1;
                }

                return _viewModel.Page.PageIndex;
            }
        }

        public int CurrentFieldIndex { get; set; }

        public int CurrentTableRowIndex { get; set; }

        public bool HighlightKeywords { get; set; }

        public int CurrentLocatorIndex
        {
            get => _locatorIndex;
            // Changing the locator clears both the alternative and the subfield index to -1, so a
            // choice made for the previous locator does not carry over.
            set
            {
                _locatorIndex = value;
                CurrentAlternativeIndex = -1;
                CurrentAlternativeSubFieldIndex = -1;
            }
        }

        /// <summary>
        /// A negative page number, or the page already shown, only rebuilds the selections. For a
        /// new page this method sets the active page and asks the view model to load it, but does
        /// not rebuild selections itself.
        /// </summary>
        public void DisplayXDocPage(int pageNr, bool loadImage = false)
        {
            if (pageNr < 0 || pageNr == CurrentDisplayPage)
            {
                CreateSelections();
                return;
            }

            if (_viewModel.Document == null)
            {
                return;
            }

            var selPage = _viewModel.Document.Pages[pageNr];

            // The document set service is given the new page before the view model switches to it.
            DocumentSetService.ActivePage = selPage;
            
            _viewModel.SetPage(selPage, loadImage);
        }

        public AxMpsViewer GetViewer()
        {
            return _viewer;
        }

        public eHighlightMode HighlightMode { get; set; }

        /// <summary>
        /// The string is only stored here. It is parsed on the next CreateSelections call through
        /// CreateSpecialRects.
        /// </summary>
        public void HighlightSpecialRects(string value)
        {
            _specialRects = value;
        }

        public eLocatorHighlightMode LocatorHighlightMode { get; set; }

        public int PageCount => _viewModel.Document?.Pages.Count ?? 0;

        /// <summary>
        /// Only the zone text mode and the locator mode are reset. HighlightMode and the current
        /// indices keep their values.
        /// </summary>
        public void ResetHighlighting()
        {
            ZoneInformation = IDocumentViewer.eZoneInformation.NONE;
            LocatorHighlightMode = eLocatorHighlightMode.Rectangle;
        }

        public bool ReturnWords { get; set; }

        public void SetSubfieldColors(List<System.Drawing.Color> colors)
        {
            _colors = colors;
        }

        /// <summary>
        /// A single flag turns insert, delete, move, resize and selection in the viewer control on
        /// or off together.
        /// </summary>
        public void SetViewerObserver(IViewerObserver viewerObserver, bool allowEdit)
        {
            _viewerObserver = viewerObserver;
            _viewer.AllowInsert = allowEdit;
            _viewer.AllowDeletion = allowEdit;
            _viewer.AllowMove = allowEdit;
            _viewer.AllowResize = allowEdit;
            _viewer.AllowSelection = allowEdit;
        }

        public bool ShowAllAlternatives { get; set; }

        /// <summary>
        /// Raised by OnViewerMouseDown with a one-word collection when a left click lands on a
        /// word.
        /// </summary>
        public event IDocumentViewer.WordsSelectedEventHandler WordsSelected;

        public IDocumentViewer.eZoneInformation ZoneInformation { get; set; }

        #endregion

        #region IDocumentViewerWindow 

        /// <summary>
        /// The window geometry members are placeholders: getters return 0 or false, and setters
        /// ignore their argument.
        /// </summary>
        public int GetWindowHeight()
        {
            return 0;
        }

        public int GetWindowLeft()
        {
            return 0;
        }

        public int GetWindowTop()
        {
            return 0;
        }

        public bool GetWindowVisible()
        {
            return false;
        }

        public int GetWindowWidth()
        {
            return 0;
        }

        public void SetWindowHeight(int nVal)
        {

        }

        public void SetWindowLeft(int nVal)
        {

        }

        public void SetWindowTop(int nVal)
        {

        }

        public void SetWindowVisible(bool bVal)
        {

        }

        public void SetWindowWidth(int nVal)
        {

        }

        #endregion

        #region IDocumentViewerControl

        public event IViewerControl.NextDocPressedEventHandler NextDocPressed;

        public event IViewerControl.NextPagePressedEventHandler NextPagePressed;

        public event IViewerControl.PrevDocPressedEventHandler PrevDocPressed;

        public event IViewerControl.PrevPagePressedEventHandler PrevPagePressed;

        public event IViewerControl.ShowOrHideCalledEventHandler ShowOrHideCalled;

        public void Clear()
        {

        }

        /// <summary>
        /// Black-and-white mode is flagged even without a document. The refresh message, carrying
        /// the current page, the field index and the conversion, is sent only when a document is
        /// loaded.
        /// </summary>
        public void DisplayInBW(ICscColorConversion value)
        {
            _viewModel.IsShowingBlackAndWhite = true;
            if (_viewModel.Document != null)
            {
                _viewModel.Messenger.Send(new Core.ViewModels.Base.Messaging.DocumentRefreshMessage(_viewModel.Document, CurrentDisplayPage, CurrentFieldIndex, value, false));
            }
        }

        public void ForwardKeyDown(object sender, KeyEventArgs e)
        {

        }

        public void EnableNextDoc(bool enable)
        {
        }

        public void EnablePrevDoc(bool enable)
        {
        }

        public string GetCurrentFilename()
        {

            return string.Empty;
        }

        public void RefreshImage(int pageIndex)
        {

        }

        public void ShowDocNode(CscDocNode docNode, bool makeVisible)
        {

        }

        public void ShowDocNodePage(int pageIndex)
        {

        }

        #endregion

        #region Selections

        /// <summary>
        /// The list is cleared first, so with HighlightMode None or no document the viewer ends up
        /// showing no selections.
        /// </summary>
        public void CreateSelections()
        {
            _viewModel.Selections.Clear();

            if (HighlightMode == eHighlightMode.None)
            {
                return;
            }

            if (_viewModel.Document == null)
            {
                return;
            }

            // Keyword and special-rectangle boxes are added before the mode-specific boxes, so
            // they come first in the selection list. A mode that reaches the default branch throws
            // only after they have been added.
            CreateKeywordSelections();
            CreateSpecialRects();

            switch (HighlightMode)
            {
                case eHighlightMode.Locator:
                    CreateLocatorSelections(_viewModel.Document.XDocument);
                    break;
                case eHighlightMode.TableAsSimple:
                    CreateTableAsSimpleSelections(_viewModel.Document.XDocument);
                    break;
                case eHighlightMode.Columns:
                    CreateRows(_viewModel.Document.XDocument, 0, true);
                    break;
                case eHighlightMode.Rows:
                    CreateColumns(_viewModel.Document.XDocument);
                    break;
                case eHighlightMode.Cells:
                case eHighlightMode.RowCell:
                case eHighlightMode.ColumnCell:
                    CreateCells(_viewModel.Document.XDocument, 0);
                    break;
                case eHighlightMode.CurTableRowCell:
                    // In this mode CurrentAlternativeIndex picks which alternative's table is
                    // drawn, and rows are drawn without range highlighting.
                    CreateRows(_viewModel.Document.XDocument, CurrentAlternativeIndex, false);
                    break;
                default:
                    throw new Exception($"Not supported highlight mode: {HighlightMode}.");
            }
        }

        public string FriendlyName => "DocumentViewerImpl";

        /// <summary>
        /// Saves and hides the viewer pane. Only when the pane is floating are its tool window's
        /// bounds copied onto the form, so the form opens where the viewer was. A docked pane is
        /// just hidden.
        /// </summary>
        internal void StartModal(Form form)
        {
            if (form == null)
            {
                throw new ArgumentNullException(nameof(form));
            }

            _visibilityAtModalStart = Viewer.Visibility;

            Viewer.Visibility = Visibility.Hidden;

            if (Viewer.PaneLocation != PaneLocation.Floating)
            {
                return;
            }

            form.Left = (int)ViewerWindow.Left;
            form.Top = (int)ViewerWindow.Top;
            form.Width = (int)ViewerWindow.Width;
            form.Height = (int)ViewerWindow.Height;
        }

        /// <summary>
        /// Restores the visibility saved by StartModal. For a floating pane, the form's final
        /// bounds are copied back to the tool window, so a move or resize of the form carries over
        /// to the viewer.
        /// </summary>
        internal void EndModal(Form form)
        {
            if (form == null)
            {
                throw new ArgumentNullException(nameof(form));
            }

            Viewer.Visibility = _visibilityAtModalStart;

            if (Viewer.PaneLocation != PaneLocation.Floating)
            {
                return;
            }

            ViewerWindow.Left = form.Left;
            ViewerWindow.Top = form.Top;
            ViewerWindow.Width = form.Width;
            ViewerWindow.Height = form.Height;
        }

        /// <summary>
        /// Handles a left click only, and only when a document and a WordsSelected subscriber both
        /// exist.
        /// </summary>
        private void OnViewerMouseDown(object sender, _IMpsViewerEvents_MouseDownEvent e)
        {
            if (_viewModel.Document == null || _viewModel.Document.XDocument == null)
            {
                return;
            }

            if (WordsSelected == null)
            {
                return;
            }

            if (e.button != LEFT_MOUSE)
            {
                return;
            }

            int x = e.x, y = e.y;
            // Client2Doc turns the click position into document coordinates in place, before the
            // word lookup on the current page.
            _viewer.Client2Doc(ref x, ref y);

            var word = _viewModel.Document.XDocument.GetWordAtPoint(CurrentDisplayPage, x, y);

            if (word == null)
            {
                return;
            }

            // The single hit word is wrapped in a new collection, because subscribers receive a
            // word collection.
            CscXDocWords words = new CscXDocWordsClass();

            words.Append(word);

            WordsSelected(words);
        }

        private void CreateKeywordSelections()
        {
            if (_viewModel.Document == null || _viewModel.Document.XDocument == null)
            {
                return;
            }

            if (!HighlightKeywords)
            {
                return;
            }

            // A CurrentLocatorIndex outside the locator list, including a negative one, draws no
            // keywords.
            if (CurrentLocatorIndex < 0 || CurrentLocatorIndex >= _viewModel.Document.XDocument.Locators.Count)
            {
                return;
            }

            var locatorField = _viewModel.Document.XDocument.Locators.get_ItemByIndex(CurrentLocatorIndex);

            for (var i = 0; i < locatorField.Keywords.Count; i++)
            {
                var keyword = locatorField.Keywords[i];

                if (keyword.PageNr != CurrentDisplayPage)
                {
                    continue;
                }

                // Confidence is scaled to a percentage with up to two decimals. For example, 0.875
                // becomes "Invoice (87.5%)" for a keyword whose text is Invoice.
                var tooltip = $"{keyword.Text} ({keyword.Confidence * 100:0.##}%)";

                // Keyword boxes use index -1, which keeps them apart from alternative, row and
                // cell indices.
                var selection = SelectionItem.Create(-1, keyword.Left, keyword.Top, keyword.Width, keyword.Height, true, tooltip, false);

                selection.Color = selection.SelectedColor = _keywordColor;
                selection.IsTransparent = true;

                AddSelection(selection);
            }
        }

        private void CreateSpecialRects()
        {
            if (string.IsNullOrEmpty(_specialRects))
            {
                return;
            }

            // Fields 0 to 2 are the color bytes and field 3 holds the rectangle list. A byte value
            // above 255, or a missing field, makes Convert or the array access throw.
            var args = _specialRects.Split(':');

            var color = Color.FromRgb(Convert.ToByte(args[0]),
                Convert.ToByte(args[1]),
                Convert.ToByte(args[2]));

            // Rectangles are split by '|' and their fields by ';'. Each rectangle needs six
            // fields, with the tooltip last.
            var rects = args[3].Split('|').Select(rect => rect.Split(';')).ToArray();

            foreach (var rect in rects)
            {
                var pageNum = Convert.ToInt32(rect[0]);

                // Rectangles for pages other than the current one are skipped.
                if (pageNum != CurrentDisplayPage)
                {
                    continue;
                }

                var left = Convert.ToInt32(rect[1]);
                var top = Convert.ToInt32(rect[2]);
                var width = Convert.ToInt32(rect[3]);
                var height = Convert.ToInt32(rect[4]);

                var selection = SelectionItem.Create(-1, left, top, width, height, true, rect[5], false);

                selection.Color = selection.SelectedColor = color;
                selection.IsTransparent = true;

                AddSelection(selection);
            }
        }

        /// <summary>
        /// Draws the current locator's alternatives and subfields. Each LocatorHighlightMode also
        /// decides which selection the view model marks as selected.
        /// </summary>
        private void CreateLocatorSelections(CscXDocument document)
        {
            if ((document.Locators.Count <= CurrentLocatorIndex) || (CurrentLocatorIndex < 0))
            {
                return;
            }

            var locatorField = document.Locators.get_ItemByIndex(CurrentLocatorIndex);
            CscXDocFieldAlternative alternative = null;
            switch (LocatorHighlightMode)
            {
                case eLocatorHighlightMode.Rectangle:
                    if (ShowAllAlternatives)
                    {
                        // With ShowAllAlternatives, every alternative is drawn and only the
                        // current one takes the selected color.
                        for (var index = 0; index <= locatorField.Alternatives.Count - 1; index++)
                        {
                            alternative = locatorField.Alternatives.get_ItemByIndex(index);

                            var color = index == CurrentAlternativeIndex ? _defaultSelectedColor : _defaultColor;

                            CreateAlternativeSelection(index, document, alternative, color);
                        }
                    }
                    else
                    {
                        // Without ShowAllAlternatives, only the current alternative is drawn, and
                        // only when its index is in range.
                        if ((CurrentAlternativeIndex >= 0) && (CurrentAlternativeIndex < locatorField.Alternatives.Count))
                        {
                            alternative = locatorField.Alternatives.get_ItemByIndex(CurrentAlternativeIndex);

                            CreateAlternativeSelection(CurrentAlternativeIndex, document, alternative, _defaultSelectedColor);
                        }
                    }
                    // In Rectangle mode the selected index follows the alternative index, which
                    // matches the index the subfield-less alternative boxes are created with.
                    _viewModel.Selections.SelectedIndex = CurrentAlternativeIndex;
                    break;
                case eLocatorHighlightMode.Icon:
                {
                    // An empty alternative list returns before SelectedIndex is set, unlike the
                    // other Icon mode exits.
                    if (locatorField.Alternatives.Count == 0)
                    {
                        return;
                    }

                    Color subfieldsColor = Color.FromArgb(0, 0, 0, 0);
                    Color subfieldsSelectedColor = Color.FromArgb(0, 0, 0, 0);

                    // With no current alternative, the first alternative is shown using the
                    // default color for both normal and selected states.
                    if (CurrentAlternativeIndex == -1)
                    {
                        alternative = locatorField.Alternatives.get_ItemByIndex(0);

                        subfieldsColor = _defaultColor;
                        subfieldsSelectedColor = _defaultColor;
                    }
                    else if (CurrentAlternativeIndex < locatorField.Alternatives.Count)
                    {
                        alternative = locatorField.Alternatives.get_ItemByIndex(CurrentAlternativeIndex);

                        // Alternative 0 keeps the selected color as its base color, while any
                        // later alternative (for example index 2) uses the default color. Both use
                        // the selected color when selected.
                        subfieldsColor = CurrentAlternativeIndex > 0 ? _defaultColor : _defaultSelectedColor;
                        subfieldsSelectedColor = _defaultSelectedColor;
                    }

                    if (alternative != null)
                    {
                        if (ShowAllAlternatives)
                        {
                            CreateAlternativeWithSubFieldsSelections(alternative, subfieldsColor, subfieldsSelectedColor);
                        }
                        else if (CurrentAlternativeSubFieldIndex >= 0)
                        {
                            // When not all alternatives are shown, only the current subfield of
                            // the alternative is drawn. A negative subfield index draws nothing.
                            CreateSubfieldAlternativeSelection(alternative.SubFields.get_ItemByIndex(CurrentAlternativeSubFieldIndex));
                        }
                    }
                    _viewModel.Selections.SelectedIndex = LOCATOR_SELECTION_INDEX;
                    break;
                }
                case eLocatorHighlightMode.Subfields:
                    CreateSubfieldSelections(locatorField);
                    _viewModel.Selections.SelectedIndex = LOCATOR_SELECTION_INDEX;
                    break;
            }
        }

        /// <summary>
        /// Draws every row of every alternative's table as a text-visible box with no border. An
        /// alternative with a null table ends the whole loop, so later alternatives are not drawn.
        /// </summary>
        private void CreateTableAsSimpleSelections(CscXDocument document)
        {
            if ((document.Locators.Count <= CurrentLocatorIndex) || (CurrentLocatorIndex < 0))
            {
                return;
            }

            var locatorField = document.Locators.get_ItemByIndex(CurrentLocatorIndex);

            for (var alternativeIndex = 0; alternativeIndex < locatorField.Alternatives.Count; alternativeIndex++)
            {
                var table = locatorField.Alternatives.get_ItemByIndex(alternativeIndex).Table;

                if (table == null)
                {
                    return;
                }

                for (var rowIndex = 0; rowIndex < table.Rows.Count; rowIndex++)
                {
                    var row = table.Rows.get_ItemByIndex(rowIndex);

                    // A row whose width on the current page is zero or less is treated as absent
                    // from that page.
                    if (row.get_Width(CurrentDisplayPage) <= 0)
                    {
                        continue;
                    }

                    // Here CurrentAlternativeSubFieldIndex serves as the row index. A row is
                    // highlighted only when both its alternative and its row position match.
                    var color = CurrentAlternativeIndex == alternativeIndex && rowIndex == CurrentAlternativeSubFieldIndex ? _defaultSelectedColor : _defaultColor;

                    var selection = SelectionItem.Create(rowIndex,
                        row.get_Left(CurrentDisplayPage),
                        row.get_Top(CurrentDisplayPage),
                        row.get_Width(CurrentDisplayPage),
                        row.get_Height(CurrentDisplayPage),
                        true, string.Empty, false);

                    selection.Color = selection.SelectedColor = color;
                    selection.IsTransparent = true;
                    selection.IsBorderVisible = false;
                    selection.IsTextVisible = true;

                    AddSelection(selection);
                }
            }
        }

        /// <summary>
        /// An alternative with subfields is drawn as one box per subfield, each followed by the
        /// boxes of that subfield's keywords. An alternative without subfields is drawn as one box
        /// of its own, labeled with its confidence.
        /// </summary>
        public void CreateAlternativeSelection(int index, CscXDocument document, CscXDocFieldAlternative alternative, Color color)
        {
            var subFieldCount = alternative.SubFields.Count;
            if (subFieldCount > 0)
            {
                int subFieldsIndexStart;
                int subFieldsIndexEnd;
                // Icon mode, or no current subfield, draws every subfield. Otherwise only the
                // current subfield is drawn, as a range of one index.
                if (CurrentAlternativeSubFieldIndex < 0 || LocatorHighlightMode == eLocatorHighlightMode.Icon)
                {
                    subFieldsIndexStart = 0;
                    subFieldsIndexEnd = subFieldCount - 1;
                }
                else
                {
                    subFieldsIndexStart = CurrentAlternativeSubFieldIndex;
                    subFieldsIndexEnd = CurrentAlternativeSubFieldIndex;
                }
                for (var subfieldIndex = subFieldsIndexStart; subfieldIndex <= subFieldsIndexEnd; subfieldIndex++)
                {
                    var subField = alternative.SubFields.get_ItemByIndex(subfieldIndex);
                    // Subfields on another page, or with zero or negative width or height, are
                    // skipped.
                    if (subField.PageIndex == CurrentDisplayPage && subField.Width > 0 && subField.Height > 0)
                    {
                        var sel = SelectionItem.Create(LOCATOR_SELECTION_INDEX, subField.Left, subField.Top, subField.Width, subField.Height, false, string.Empty, false);
                        bool textVisible;
                        sel.Text = ToString(alternative.SubFields.get_ItemByIndex(subfieldIndex), out textVisible);
                        sel.IsTextVisible = textVisible;
                        sel.IsTransparent = true;

                        // A configured per-subfield color wins over the passed color, with its
                        // alpha kept. For example, with three colors configured, subfield 3 falls
                        // back to the passed color.
                        if (_colors == null || subfieldIndex >= _colors.Count)
                        {
                            sel.Color = sel.SelectedColor = color;
                        }
                        else
                        {
                            sel.Color = Color.FromArgb(_colors[subfieldIndex].A, _colors[subfieldIndex].R, _colors[subfieldIndex].G, _colors[subfieldIndex].B);
                            sel.SelectedColor = sel.Color;
                        }
                        AddSelection(sel);

                        CreateSubfieldKeywordsSelections(subField, document);
                    }
                }
            }
            else
            {
                if (alternative.PageIndex == CurrentDisplayPage)
                {
                    // Unlike subfields, the alternative box is kept when either its width or its
                    // height is positive. The tooltip formats confidence 0.9234 as "92.34%".
                    if (alternative.Width > 0 || alternative.Height > 0)
                    {
                        var sel = SelectionItem.Create(index, alternative.Left, alternative.Top, alternative.Width, alternative.Height, true, alternative.Confidence.ToString("0.00%"), false);
                        sel.IsTransparent = true;
                        sel.IsBorderVisible = false;
                        sel.IsTextVisible = true;
                        sel.Color = sel.SelectedColor = color;
                        AddSelection(sel);
                    }
                }
            }
        }

        /// <summary>
        /// Used by Icon mode with ShowAllAlternatives: every on-page subfield of one alternative
        /// gets the same color pair, whatever its position.
        /// </summary>
        private void CreateAlternativeWithSubFieldsSelections(CscXDocFieldAlternative alternative, Color color, Color selectedColor)
        {
            for (var i = 0; i <= alternative.SubFields.Count - 1; i++)
            {
                var subField = alternative.SubFields.get_ItemByIndex(i);

                if ((subField.PageIndex != CurrentDisplayPage) || (subField.Width <= 0) || (subField.Height <= 0)) continue;

                bool textVisible;
                var str = ToString(alternative.SubFields.get_ItemByIndex(i), out textVisible);

                var sel = SelectionItem.Create(LOCATOR_SELECTION_INDEX, subField.Left, subField.Top, subField.Width, subField.Height, true, str, false);
                sel.IsTransparent = true;
                sel.Color = color;
                sel.SelectedColor = selectedColor;
                AddSelection(sel);
            }
        }

        private void CreateSubfieldSelections(CscXDocField locatorField)
        {
            // With ShowAllAlternatives and a current subfield, the subfield at that index is taken
            // from every alternative, and the current alternative's copy takes the selected color.
            if (ShowAllAlternatives && CurrentAlternativeSubFieldIndex >= 0)
            {
                for (var i = 0; i <= (locatorField.Alternatives.Count - 1); i++)
                {
                    var subfield = locatorField.Alternatives.get_ItemByIndex(i).SubFields.get_ItemByIndex(CurrentAlternativeSubFieldIndex);

                    // A subfield at (-1,-1) with negative width and height has no position and is
                    // skipped.
                    if (subfield.Left == -1 && subfield.Top == -1 && subfield.Width < 0 && subfield.Height < 0)
                    {
                        continue;
                    }

                    // Subfields with empty text or on another page are skipped too.
                    if ((subfield.Text.Length <= 0) || (subfield.PageIndex != CurrentDisplayPage))
                    {
                        continue;
                    }

                    bool textVisible;
                    var str = ToString(subfield, out textVisible);
                    var color = i == CurrentAlternativeIndex ? _defaultSelectedColor : _defaultColor;

                    var sel = SelectionItem.Create(LOCATOR_SELECTION_INDEX, subfield.Left, subfield.Top, subfield.Width, subfield.Height, true, str, false);
                    sel.IsTransparent = true;
                    sel.Color = sel.SelectedColor = color;
                    AddSelection(sel);
                }
            }
            else if (CurrentAlternativeIndex >= 0 && CurrentAlternativeSubFieldIndex >= 0)
            {
                CreateSubfieldAlternativeSelection(locatorField.Alternatives.get_ItemByIndex(CurrentAlternativeIndex).SubFields.get_ItemByIndex(CurrentAlternativeSubFieldIndex));
            }
        }

        /// <summary>
        /// Draws one subfield in the selected color, provided it has text and a positive width and
        /// height.
        /// </summary>
        private void CreateSubfieldAlternativeSelection(CscXDocSubField subfield)
        {
            if (subfield.Text.Length <= 0 ||
                subfield.Width <= 0 ||
                subfield.Height <= 0)
            {
                return;
            }

            bool textVisible;
            var str = ToString(subfield, out textVisible);
            var sel = SelectionItem.Create(LOCATOR_SELECTION_INDEX, subfield.Left, subfield.Top, subfield.Width, subfield.Height, true, str, false);
            sel.IsTransparent = true;
            sel.Color = sel.SelectedColor = _defaultSelectedColor;
            AddSelection(sel);
        }

        /// <summary>
        /// Each keyword's WordId is converted to an index into the document's word list. Ids
        /// outside that list, and words with no positive size, are skipped.
        /// </summary>
        private void CreateSubfieldKeywordsSelections(CscXDocSubField subfield, CscXDocument document)
        {
            for (var i = 0; i <= subfield.Keywords.Count - 1; i++)
            {
                var selectedKeywordIndex = Convert.ToInt32(subfield.Keywords[i].WordId);

                if ((selectedKeywordIndex <= -1) || (selectedKeywordIndex >= document.Words.Count))
                {
                    continue;
                }

                var word = document.Words.get_ItemByIndex(selectedKeywordIndex);

                if (word.Width <= 0 || word.Height <= 0)
                {
                    continue;
                }

                var sel = SelectionItem.Create(LOCATOR_SELECTION_INDEX, word.Left, word.Top, word.Width, word.Height, false, word.Text, false);
                sel.IsTransparent = true;
                sel.Color = _keywordColor;
                sel.SelectedColor = sel.Color;
                // The word text is stored both as the tooltip text and as the selection's
                // StringTag.
                sel.StringTag = word.Text;
                AddSelection(sel);
            }
        }

        /// <summary>
        /// Draws the rows of one alternative's table with borders. CurrentAlternativeIndex packs a
        /// selected range as first*1000+second.
        /// </summary>
        private void CreateRows(CscXDocument document, int alternativeIndex, bool withSelection)
        {
            if (CurrentLocatorIndex >= document.Locators.Count)
            {
                return;
            }
            var locatorField = document.Locators.get_ItemByIndex(CurrentLocatorIndex);
            if (locatorField.Alternatives.Count == 0)
            {
                return;
            }

            // The alternative index is not compared with the alternative count here. The callers
            // pass 0 or CurrentAlternativeIndex.
            var table = locatorField.Alternatives.get_ItemByIndex(alternativeIndex).Table;
            if (table == null)
            {
                return;
            }

            // For example, 2005 gives rows 2 through 5. The reset value -1 gives 0 and -1, since
            // C# integer division and remainder truncate toward zero, and a negative second part
            // means no range.
            var firstSelectedIndex = CurrentAlternativeIndex / 1000;
            var secondSelectedIndex = CurrentAlternativeIndex % 1000;

            for (var i = 0; i < table.Rows.Count; i++)
            {
                var row = table.Rows.get_ItemByIndex(i);
                if (row.get_Width(CurrentDisplayPage) <= 0)
                {
                    continue;
                }

                var sel = SelectionItem.Create(i, row.get_Left(CurrentDisplayPage), row.get_Top(CurrentDisplayPage), row.get_Width(CurrentDisplayPage), row.get_Height(CurrentDisplayPage), false, string.Empty, ContrastedHighlighting);

                // With no range, rows alternate between the two table colors by even and odd
                // position.
                if (secondSelectedIndex < 0)
                {
                    sel.Color = sel.SelectedColor = ((i % 2) == 0) ? _tableColor : _tableAlternatingColor;
                }
                else
                {
                    if (withSelection)
                    {
                        sel.Color = sel.SelectedColor = (i >= firstSelectedIndex) && (i <= secondSelectedIndex) ? _tableHighlightingColor : _tableAlternatingColor;
                    }
                    else
                    {
                        sel.Color = _tableColor;
                    }
                }

                sel.BorderColor = _tableBorderColor;
                sel.BorderWidth = 1;
                sel.IsTransparent = true;

                AddSelection(sel);
            }
        }

        /// <summary>
        /// Always draws the columns of the first alternative's table. A column whose height on the
        /// current page is zero or less is skipped.
        /// </summary>
        private void CreateColumns(CscXDocument document)
        {
            if (CurrentLocatorIndex >= document.Locators.Count)
            {
                return;
            }
            var locatorField = document.Locators.get_ItemByIndex(CurrentLocatorIndex);
            if (locatorField.Alternatives.Count == 0)
            {
                return;
            }

            var table = locatorField.Alternatives.get_ItemByIndex(0).Table;
            if (table == null)
            {
                return;
            }

            var firstSelectedIndex = -1;
            var secondSelectedIndex = -1;
            // A negative CurrentAlternativeIndex means no range. Otherwise, for example, 1003
            // highlights columns 1 through 3.
            if (CurrentAlternativeIndex >= 0)
            {
                firstSelectedIndex = CurrentAlternativeIndex / 1000;
                secondSelectedIndex = CurrentAlternativeIndex % 1000;
            }

            for (var i = 0; i < table.Columns.Count; i++)
            {
                var column = table.Columns.get_ItemByIndex(i);
                if (column.get_Height(CurrentDisplayPage) <= 0)
                {
                    continue;
                }

                var sel = SelectionItem.Create(i, column.get_Left(CurrentDisplayPage), column.get_Top(CurrentDisplayPage), column.get_Width(CurrentDisplayPage), column.get_Height(CurrentDisplayPage), false, string.Empty, ContrastedHighlighting);

                if (firstSelectedIndex < 0)
                {
                    sel.Color = sel.SelectedColor = ((i % 2) == 0) ? _tableColor : _tableAlternatingColor;
                }
                else
                {
                    sel.Color = sel.SelectedColor = (i >= firstSelectedIndex) && (i <= secondSelectedIndex) ? _tableHighlightingColor : _tableAlternatingColor;
                }

                sel.BorderColor = _tableBorderColor;
                sel.BorderWidth = 1;
                sel.IsTransparent = true;

                AddSelection(sel);
            }
        }

        /// <summary>
        /// Checks that the locator and the chosen alternative's table exist before drawing their
        /// cells.
        /// </summary>
        private void CreateCells(CscXDocument document, int alternativeIndex)
        {
            if (CurrentLocatorIndex >= document.Locators.Count)
            {
                return;
            }
            var locatorField = document.Locators.get_ItemByIndex(CurrentLocatorIndex);
            if (locatorField.Alternatives.Count == 0)
            {
                return;
            }

            var table = locatorField.Alternatives.get_ItemByIndex(alternativeIndex).Table;
            if (table == null)
            {
                return;
            }

            CreateCellsFromTable(table);
        }

        /// <summary>
        /// CurrentAlternativeIndex packs one cell as column*1000+row. For example, 2001 highlights
        /// column 2 of row 1, and -1 gives a row part of -1, which switches to striping.
        /// </summary>
        private void CreateCellsFromTable(CscXDocTable table)
        {
            var columnIndex = CurrentAlternativeIndex / 1000;
            var rowIndex = CurrentAlternativeIndex % 1000;

            for (var i = 0; i < table.Rows.Count; i++)
            {
                for (var j = 0; j < table.Columns.Count; j++)
                {
                    // A flat index numbers cells row by row. With 3 columns, row 1 column 2 gets
                    // 5.
                    var index = i * table.Columns.Count + j;
                    var cell = table.Rows.get_ItemByIndex(i).Cells.get_ItemByIndex(j);

                    if (cell.PageIndex != CurrentDisplayPage || cell.Height <= 0 || cell.Width <= 0)
                    {
                        continue;
                    }

                    var sel = SelectionItem.Create(index, cell.Left, cell.Top, cell.Width, cell.Height, false, string.Empty, ContrastedHighlighting);

                    if (columnIndex < 0 || rowIndex < 0)
                    {
                        // Striping follows the flat index's parity. With an even column count this
                        // alternates by column, and with an odd count it forms a checkerboard.
                        sel.Color = sel.SelectedColor = ((index % 2) == 0) ? _tableColor : _tableAlternatingColor;
                    }
                    else
                    {
                        sel.Color = sel.SelectedColor = (j == columnIndex) && (i == rowIndex) ? _tableHighlightingColor : _tableAlternatingColor;
                    }

                    sel.BorderColor = _tableBorderColor;
                    sel.BorderWidth = 1;
                    sel.IsTransparent = true;

                    AddSelection(sel);
                }
            }
        }

        /// <summary>
        /// Found through the dialog service, which must be an ApplicationView. Otherwise the cast
        /// yields null and reading ViewerPane throws.
        /// </summary>
        private static GaltarixContentPane Viewer
        {
            get
            {
                var applicationView = ServiceLocator.GetService<IProjectBuilderDialogService>() as ApplicationView;

                return applicationView.ViewerPane;
            }
        }

        /// <summary>
        /// Walks pane, then SplitPane, then ToolWindow. StartModal and EndModal read it only while
        /// the pane is floating.
        /// </summary>
        private static ToolWindow ViewerWindow
        {
            get
            {
                var pane = Viewer.Parent as SplitPane;
                var tw = pane.Parent as ToolWindow;

                return tw;
            }
        }
        
        private void AddSelection(SelectionItem selection)
        {
            // The flag is set around the add and cleared in finally, so an exception from Add
            // cannot leave zone-added forwarding switched off.
            _inAddMode = true;

            try
            {
                _viewModel.Selections.Add(selection);
            }
            finally
            {
                _inAddMode = false;
            }
        }

        /// <summary>
        /// The zone label depends on ZoneInformation: NAME gives the subfield name, and CONFIDENCE
        /// gives a percentage such as 0.5 becoming "50.00%". Any other value, including NONE from
        /// ResetHighlighting, returns an empty string with the text hidden.
        /// </summary>
        private string ToString(CscXDocSubField subfield, out bool textVisible)
        {
            switch (ZoneInformation)
            {
                case IDocumentViewer.eZoneInformation.NAME:
                    {
                        textVisible = true;
                        return subfield.Name;
                    }
                case IDocumentViewer.eZoneInformation.CONFIDENCE:
                    {
                        textVisible = true;
                        return subfield.Confidence.ToString("0.00%");
                    }
            }
            textVisible = false;
            return string.Empty;
        }
        #endregion
    }
}
