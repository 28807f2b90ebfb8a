/*
 * Shows a document page image in DocumentViewer next to the page text in the rtx RichTextBox, and
 * keeps both in step with dependency properties bound from a ViewerViewModel. Changes to Document,
 * CurrentPage, CurrentPageRotation and ShowBw go through HandlePageChange and SyncViewerToPage to
 * SetImage. SetImage picks a bitonal, PDF, text, raster, empty or error display, and
 * SetNormalImage caches the last mode, page and rotation so it can skip reloading the same image.
 * Zoom lives both on this control (ZoomMode, ZoomLevel) and on DocumentViewer; the _updatingVm,
 * _changingImage and _settingZoomMode flags record which side started a change so the callbacks
 * don't feed back into each other. Text flows both ways: Text and LineInfo rebuild the
 * FlowDocument, user edits are written back to the view model, and HighlightedText colors ranges
 * of that text by relevance.
 */
namespace Galtarix.ProjectBuilder.Panes.Viewer {
    #region Using Directives

    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Media;
    using System.Windows.Media.Imaging;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.XDoc;
    using Galtarix.ProjectBuilder.Core.Services;
    using Galtarix.ProjectBuilder.Core.ViewModels.Viewer;
    using Galtarix.ProjectBuilder.Core.ViewModels.Viewer.Commands;
    using Galtarix.ProjectBuilder.Legacy;
    using Galtarix.Shared.WPF.Classes;
    using Galtarix.Transformation;
    using Galtarix.Transformation.Interfaces;
    using Galtarix.Transformation.Shared.Interops;
    using Galtarix.Transformation.UI.Controls;
    #endregion
    /// <summary>
    ///     Interaction logic for ViewerControl.xaml
    /// </summary>
    public partial class ViewerControl {
        #region Public and Internal

        /// <summary>
        /// Each key is a block of text rendered line by line, with the tuple's string as tooltip
        /// and its color as foreground. When LineInfo is non-null, SetText renders these keys
        /// instead of Text, and uses Text only to decide whether anything is shown.
        /// </summary>
        public static readonly DependencyProperty LineInfoProperty =
            DependencyProperty.Register("LineInfo", typeof(Dictionary<string, Tuple<string, Color>>),
                typeof(ViewerControl), new UIPropertyMetadata(null, LineInfoChangedCallback));

        public Dictionary<string, Tuple<string, Color>> LineInfo {
            get { return (Dictionary<string, Tuple<string, Color>>)GetValue(LineInfoProperty); }
            set { SetValue(LineInfoProperty, value); }
        }

        // LineInfo is changed => SetText
        private static void LineInfoChangedCallback(DependencyObject dependencyObject,
            DependencyPropertyChangedEventArgs dependencyPropertyChangedEventArgs) {
            // Callbacks also fire on other ViewerControl-derived or unrelated objects only through
            // this cast, so a non-ViewerControl owner is ignored.
            var vc = dependencyObject as ViewerControl;
            if (vc == null) return;

            // Re-rendering needs both LineInfo and non-empty Text; setting LineInfo back to null
            // does not redraw, so the colored runs stay until Text changes.
            if (vc.LineInfo != null && !string.IsNullOrEmpty(vc.Text)) {
                SetText(vc, vc.Text);
            }
        }

        /// <summary>
        /// Default is the empty string; every change rebuilds the rich text and refreshes the
        /// fallback text in the status bar.
        /// </summary>
        public static readonly DependencyProperty TextProperty =
            DependencyProperty.Register("Text", typeof(string), typeof(ViewerControl),
                new UIPropertyMetadata("", TextChanged));

        public string Text {
            get { return (string)GetValue(TextProperty); }
            set { SetValue(TextProperty, value); }
        }

        /// <summary>
        /// A change only triggers a reload of the current page; whether the bitonal image is shown
        /// is read from the view model's IsShowingBlackAndWhite inside SetImage, not from this
        /// value.
        /// </summary>
        public static readonly DependencyProperty ShowBwProperty =
            DependencyProperty.Register("ShowBw", typeof(bool), typeof(ViewerControl),
                new UIPropertyMetadata(false, ShowBwChanged));

        public bool ShowBw {
            get { return (bool)GetValue(ShowBwProperty); }
            set { SetValue(ShowBwProperty, value); }
        }

        /// <summary>
        /// DocumentChanged releases the old document's images and may resync the displayed page.
        /// </summary>
        public static readonly DependencyProperty DocumentProperty =
            DependencyProperty.Register("Document", typeof(IDocument), typeof(ViewerControl),
                new UIPropertyMetadata(null, DocumentChanged));

        public IDocument Document {
            get { return (IDocument)GetValue(DocumentProperty); }
            set { SetValue(DocumentProperty, value); }
        }

        /// <summary>
        /// PageChanged refreshes the rotation binding before loading the new page.
        /// </summary>
        public static readonly DependencyProperty CurrentPageProperty =
            DependencyProperty.Register("CurrentPage", typeof(IPageInfo), typeof(ViewerControl),
                new UIPropertyMetadata(null, PageChanged));

        public IPageInfo CurrentPage {
            get { return (IPageInfo)GetValue(CurrentPageProperty); }
            set { SetValue(CurrentPageProperty, value); }
        }

        /// <summary>
        /// A rotation change reloads the page only when it differs from the rotation last drawn
        /// (_lastRotation).
        /// </summary>
        public static readonly DependencyProperty CurrentPageRotationProperty =
            DependencyProperty.Register("CurrentPageRotation", typeof(PageRotation), typeof(ViewerControl),
                new UIPropertyMetadata(PageRotation.Rotation0, PageRotationChanged));

        public PageRotation CurrentPageRotation {
            get { return (PageRotation)GetValue(CurrentPageRotationProperty); }
            set { SetValue(CurrentPageRotationProperty, value); }
        }

        /// <summary>
        /// No change callback: the count is only stored for bindings.
        /// </summary>
        public static readonly DependencyProperty TotalPagesProperty =
            DependencyProperty.Register("TotalPages", typeof(int), typeof(ViewerControl), new UIPropertyMetadata(0));

        public int TotalPages {
            get { return (int)GetValue(TotalPagesProperty); }
            set { SetValue(TotalPagesProperty, value); }
        }

        /// <summary>
        /// The default 0 lies outside the (0.5, 5200) range ZoomLevelChanged accepts, so the
        /// default never reaches DocumentViewer.
        /// </summary>
        public static readonly DependencyProperty ZoomLevelProperty =
            DependencyProperty.Register("ZoomLevel", typeof(double), typeof(ViewerControl),
                new UIPropertyMetadata(Convert.ToDouble(0), ZoomLevelChanged));

        public double ZoomLevel {
            get { return (double)GetValue(ZoomLevelProperty); }
            set { SetValue(ZoomLevelProperty, value); }
        }

        /// <summary>
        /// Default AdvancedFit matches the mode the constructor and Loaded handler put on
        /// DocumentViewer.
        /// </summary>
        public static readonly DependencyProperty ZoomModeProperty =
            DependencyProperty.Register("ZoomMode", typeof(ViewerZoomMode), typeof(ViewerControl),
                new UIPropertyMetadata(ViewerZoomMode.AdvancedFit, ZoomModeChanged));

        public ViewerZoomMode ZoomMode {
            get { return (ViewerZoomMode)GetValue(ZoomModeProperty); }
            set { SetValue(ZoomModeProperty, value); }
        }

        /// <summary>
        /// Read in UserControlDataContextChanged; when false, no DocumentViewerLegacy is created or
        /// registered.
        /// </summary>
        public static readonly DependencyProperty LegacySupportProperty =
            DependencyProperty.Register("LegacySupport", typeof(bool), typeof(ViewerControl), new PropertyMetadata(true));

        public bool LegacySupport {
            get { return (bool)GetValue(LegacySupportProperty); }
            set { SetValue(LegacySupportProperty, value); }
        }

        /// <summary>
        /// True hides the toolbar tray, class bar and status bar, leaving only the viewer and text.
        /// </summary>
        public static readonly DependencyProperty WithoutControlsProperty =
            DependencyProperty.Register("WithoutControls", typeof(bool), typeof(ViewerControl), 
                new FrameworkPropertyMetadata(false, WithoutControlsChanged));

        public bool WithoutControls {
            get { return (bool)GetValue(WithoutControlsProperty); }
            set { SetValue(WithoutControlsProperty, value); }
        }

        // WithoutControls is changed
        private static void WithoutControlsChanged(DependencyObject dependencyObject,
            DependencyPropertyChangedEventArgs dependencyPropertyChangedEventArgs) {
            var vc = dependencyObject as ViewerControl;
            if (vc == null) {
                return;
            }

            // The three bars are always switched together, so there is no state where only some
            // are hidden.
            if ((bool)dependencyPropertyChangedEventArgs.NewValue) {
                vc.ToolbarTray.Visibility = Visibility.Collapsed;
                vc.ClassBar.Visibility = Visibility.Collapsed;
                vc.statusBar1.Visibility = Visibility.Collapsed;
            } else {
                vc.ToolbarTray.Visibility = Visibility.Visible;
                vc.ClassBar.Visibility = Visibility.Visible;
                vc.statusBar1.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Specifies if an existing C-Doc word bubble is highlighted
        /// </summary>
        public static readonly DependencyProperty HighlightedTextProperty =
            DependencyProperty.Register("HighlightedText", typeof(CscTextHighlighting), typeof(ViewerControl),
                                        new UIPropertyMetadata(null, HighlightTextChangedCallback));

        public CscTextHighlighting HighlightedText
        {
            get { return (CscTextHighlighting)GetValue(HighlightedTextProperty); }
            set { SetValue(HighlightedTextProperty, value); }
        }

        /// <summary>
        /// Only a non-null value triggers highlighting; setting the property to null leaves the
        /// existing coloring in place.
        /// </summary>
        private static void HighlightTextChangedCallback(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var cscHighlight = e.NewValue as CscTextHighlighting;
            var viewerControl = d as ViewerControl;
            if (cscHighlight != null && viewerControl != null) {
                viewerControl.HighlightText(cscHighlight);
            }
        }

        /// <summary>
        /// For every text character we get the pointer. This is needed since the CscDoc contains other information like bitmap, which are not char sizes. 
        /// </summary>
        /// <param name="textStart"> </param>
        /// <param name="textEnd"></param>
        /// <returns></returns>
        private IList<TextPointer> GetTextPositionToPointerMapping(TextPointer textStart, TextPointer textEnd) {
            // Returns one pointer per addressable character, so a highlight offset can index the
            // list directly. Every symbol offset from textStart is visited, and only positions
            // whose next symbol is text or an element end are kept; element starts and embedded
            // objects are skipped. Example: for a paragraph holding one Run "ab", the list holds
            // the pointers before 'a' and 'b' plus the two element ends. The walk stops when the
            // pointer runs past the content (null) or reaches textEnd.
            IList<TextPointer> mapping = new List<TextPointer>();
            int position = 0;
            while (true) {
                TextPointer pos = textStart.GetPositionAtOffset(position, LogicalDirection.Forward);
                if (pos == null) {
                    return mapping;
                }

                TextPointerContext symbolType = pos.GetPointerContext(LogicalDirection.Forward);
                if (symbolType == TextPointerContext.Text || symbolType == TextPointerContext.ElementEnd)
                    mapping.Add(pos);

                // The textEnd check comes after the add, so a matching end position is kept if it
                // qualifies.
                if (pos.CompareTo(textEnd) == 0) {
                    return mapping;
                }
                position++;
            }
        }

        /// <summary>
        /// This are exactly same Highlighting items
        /// </summary>
        private struct HighLightItem : IEquatable<HighLightItem>
        {
            /// <summary>
            /// Value key for deduplication; two items are the same only when offset, length and
            /// relevance all match.
            /// </summary>
            public HighLightItem(int selStart, int selLen, int itemRelevance) : this()
            {
                SelStart = selStart;
                SelLen   = selLen;
                Relevance = itemRelevance;
            }

            public int SelStart { get; private set; }

            public int SelLen { get; private set; }

            public int Relevance { get; private set; }

            public bool Equals(HighLightItem other)
            {
                return SelStart == other.SelStart && SelLen == other.SelLen && Relevance == other.Relevance;
            }
        }

        /// <summary>
        /// return true if the relevant highLight Item was already handled
        /// (Already exist in the Item list - (int selStart, int selLen))
        /// </summary>
        /// <param name="selStart"></param>
        /// <param name="selLen"></param>
        /// <param name="itemRelevance"></param>
        /// <param name="handleItems"></param>
        /// <returns></returns>
        private static bool HighLightItemAlreadyHandled(int selStart, int selLen, int itemRelevance, HashSet<HighLightItem> handleItems)
        {
            // Check-and-add in one step: the first sighting of a triple returns false and records
            // it, later identical ones return true. The same range with a different relevance
            // counts as a new item.
            var alreadyHandeledItem = new HighLightItem(selStart, selLen, itemRelevance);
            if (handleItems.Contains(alreadyHandeledItem))
            {
                return true;
            }
            handleItems.Add(alreadyHandeledItem);
            return false;
        }

        /// <summary>
        /// Clears all formatting, maps character offsets to pointers, finds the largest absolute
        /// relevance, then colors each distinct item. Overlap is resolved only against the item
        /// colored just before, so the item order from CscTextHighlighting matters.
        /// </summary>
        private void HighlightText(CscTextHighlighting cscHighlight) {

            // The TextPointer indicate possitions inside the TextBox, at wich a character begins.
            TextPointer originalSelectionStart = rtx.Selection.Start;
            // The user's selection is kept so it can be put back after the coloring, which has to
            // move the selection around.
            TextPointer originalSelectionEnd = rtx.Selection.End;

            // Select entire text and remove all marks
            rtx.Selection.Select(rtx.Document.ContentStart, rtx.Document.ContentEnd);
            // Clearing first means only colors from this call remain, including after an earlier
            // highlight.
            rtx.Selection.ClearAllProperties();
            
            // the maping is needed as the TextPointers includes more then character Positions.
            IList<TextPointer> letterPostion = GetTextPositionToPointerMapping(rtx.Document.ContentStart, rtx.Document.ContentEnd);

            // Find the extremes of Score
            int maxItemRelevance = 0;
            var itemCount = cscHighlight.ItemCount;
            for (int i = 0; i < itemCount; i++) {
                // Example: relevances 5 and -10 give a maximum of 10; this value scales every
                // color below.
                maxItemRelevance = Math.Max(Math.Abs(cscHighlight.get_ItemRelevance(i)), maxItemRelevance); //Use only positive scoring for highlighting
            }

            // These hold the end offset and absolute relevance of the most recently colored item
            // only.
            int lastSelectionEnd = 0;
            int lastRelevance = 0;

            // Use Hash - The orginal Item list may contain duplicate items
            var handleItems = new HashSet<HighLightItem>();
            
            for (int j = 0; j < itemCount; j++) {

                // the offset from the list begin
                var itemOffset = cscHighlight.get_ItemOffset(j);

                // text length 
                var itemLength = cscHighlight.get_ItemLength(j);

                // relevance 
                var itemRelevance = cscHighlight.get_ItemRelevance(j);

                // Skipped duplicates do not update lastSelectionEnd or lastRelevance.
                if (HighLightItemAlreadyHandled(itemOffset, itemLength, itemRelevance, handleItems))
                {
                    continue;
                }

                // Trimming applies only when the item starts inside the previous range and its
                // absolute relevance is at least the previous one. If it lies fully inside, it is
                // not colored at all; otherwise its start moves to the previous end. Example:
                // previous range 0..10 with relevance 2, item offset 6, length 8, relevance 5
                // gives length 8-(10-6)=4 at offset 10, coloring 10..14. With a lower relevance
                // the item is colored unchanged over 6..14.
                bool discardOldLength = false;
                // check if the Relevance is higher as the previous, then overwrite the characters with the old lowRelevance
                // check if the overwriting relevance should remove the old
                if (lastSelectionEnd > itemOffset && lastRelevance <= Math.Abs(itemRelevance)) {
                    if (lastSelectionEnd >= itemOffset + itemLength) {
                        // the entire section is overwritten 
                        discardOldLength = true; 
                    } else {
                        // parts of the old section are included
                        itemLength = itemLength - (lastSelectionEnd - itemOffset);
                        itemOffset = lastSelectionEnd;
                    }                  
                }

                // highlighting can now be done for the current section
                if (!discardOldLength) {
                    // Item offsets index the mapping list, so an offset must be below its count.
                    // The end index may reach or pass the count, and then the document's end is
                    // used.
                    var selStart = letterPostion[itemOffset];
                    // The end pointer is the start of the character after the range, so the
                    // selection covers offsets [itemOffset, itemOffset+itemLength).
                    var selEndIndex = itemOffset + itemLength;
                    var selEnd = selEndIndex < letterPostion.Count ? letterPostion[selEndIndex] : rtx.Document.ContentEnd;

                    rtx.Selection.Select(selStart, selEnd);

                    // Mark all the specified text
                    if (maxItemRelevance == 0) {
                        // A maximum of 0 means every relevance is 0, so all items get plain red
                        // and no division by zero happens.
                        rtx.Selection.ApplyPropertyValue(TextElement.ForegroundProperty, new SolidColorBrush(Colors.Red));
                    }
                    else if (itemRelevance > 0) {
                        // in case of positive relevance use the red - 50 % to the background color
                        Color col = Color.FromArgb(255, 0, 0, Convert.ToByte(((itemRelevance * 128) / maxItemRelevance) + 127));
                        // Positive relevance goes into the blue channel of the color built above:
                        // relevance*128/max + 127, using integer division. Example: 5 of max 10
                        // gives 64+127=191, and the maximum itself gives 255.
                        rtx.Selection.ApplyPropertyValue(TextElement.ForegroundProperty, new SolidColorBrush(col));
                    }
                    else {
                        // Negative relevance goes into the red channel with the same scale on its
                        // absolute value. Example: -5 of max 10 gives -64, absolute 64, plus 127 =
                        // 191.
                        Color col = Color.FromArgb(255, Convert.ToByte(Math.Abs(((itemRelevance * 128) / maxItemRelevance)) + 127), 0, 0);
                        rtx.Selection.ApplyPropertyValue(TextElement.ForegroundProperty, new SolidColorBrush(col));
                    }

                    // Recorded only for items that were actually colored, using the possibly
                    // trimmed offset and length.
                    lastSelectionEnd = itemOffset + itemLength;
                    lastRelevance = Math.Abs(itemRelevance);
                }
            }
            //restore the initial selection/cursor position
            rtx.Selection.Select(originalSelectionEnd, originalSelectionStart);

        }

        /// <summary>
        /// Hands keyboard focus back to the viewer after a toolbar button takes it.
        /// </summary>
        private void ToolbarButtonClick(object sender, RoutedEventArgs e) {
            Focus();
            DocumentViewer.Focus();
        }

        private void ZoomClicked(object sender, RoutedEventArgs e) {
            // The mode is set before the manual call, so the handler starts from Normal and copies
            // the viewer's current zoom into ZoomLevel.
            ZoomMode = ViewerZoomMode.Normal;
            // The MPS DocumentViewer does not always raise ZoomChanged event.
            // Therefore we call the event manually to update the toolbar elements.
            this.OnDocumentViewerZoomChanged(this.DocumentViewer, null);
            Focus();
            DocumentViewer.Focus();
        }

        /// <summary>
        /// _rtfUserChanging stays true while the view model is updated, so SetText, if reached
        /// during that update, does not rebuild the document the user is editing. It is reset on
        /// both exit paths.
        /// </summary>
        private void RtxTextChanged(object sender, TextChangedEventArgs e) {
            _rtfUserChanging = true;
            var viewer = DataContext as ViewerViewModel;
            if (viewer == null) {
                _rtfUserChanging = false;
                return;
            }
            if (e.Changes.Count > 0) {
                // Newlines and outer whitespace are ignored, so a document that only differs in
                // line breaks, for example "a" newline "b" against "ab", is not written back and
                // does not set IsTextChanged.
                var firstText = GetText(rtx.Document).Replace(Environment.NewLine, string.Empty);
                var secondText = viewer.Text.Replace(Environment.NewLine, string.Empty);
                if (firstText.Trim() != secondText.Trim()) {
                    viewer.Text = GetText(rtx.Document); // no convert to ViewerStyle.RichText because it is been done in the ViewModel setter.
                    viewer.IsTextChanged = true;
                }
            }
            _rtfUserChanging = false;
        }

        /// <summary>
        /// Show web help
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void HelpClick(object sender, RoutedEventArgs e) {
            // The dialog service is resolved on every click; the help topic is chosen by
            // HELP_CONTEXT_ID.
            var dialogService = ServiceLocator.GetService<IProjectBuilderDialogService>();
            dialogService.ShowWebHelp(HELP_CONTEXT_ID);
            DocumentViewer.Focus();
        }

        private const int HELP_CONTEXT_ID = 102;

        /// <summary>
        /// Each qualifying data context change creates a new DocumentViewerLegacy around the inner
        /// viewer control and registers it with ServiceLocator as IViewerLegacy.
        /// </summary>
        private void UserControlDataContextChanged(object sender, DependencyPropertyChangedEventArgs e) {

            // Reads the property directly rather than through the LegacySupport wrapper; both give
            // the same value.
            if (!(bool) GetValue(LegacySupportProperty)) {
                return;
            } 
            var viewer = e.NewValue as ViewerViewModel;
            if (viewer == null) {
                return;
            }

            viewer.DocumentViewerLegacy = new DocumentViewerLegacy(DocumentViewer.ViewerControl, viewer);
            ServiceLocator.AddService<IViewerLegacy>((IViewerLegacy)viewer.DocumentViewerLegacy);
        }


        /// <summary>
        /// Set while the ZoomChanged handler copies the viewer's state into this control, so
        /// ZoomLevelChanged can tell the level came from DocumentViewer.
        /// </summary>
        private bool _updatingVm;
        /// <summary>
        /// Set while this control swaps the image or pushes a zoom mode, so zoom changes in that
        /// window are not treated as a user zoom. Writers save and restore the previous value so
        /// nested calls keep it.
        /// </summary>
        private bool _changingImage;
        /// <summary>
        /// Re-entry guard: while true, any ZoomChanged reaching the handler is ignored.
        /// </summary>
        private bool _settingZoomMode = false;
        /// <summary>
        /// Set by RtxTextChanged during write-back to the view model; SetText does nothing while it
        /// is true.
        /// </summary>
        private bool _rtfUserChanging;

        /// <summary>
        /// Copies DocumentViewer's zoom into ZoomLevel and ZoomMode, clamping the viewer's zoom
        /// when it leaves the accepted range.
        /// </summary>
        private void OnDocumentViewerZoomChanged(object sender, EventArgs e) {
            //prevent multithreaded race conditions in binging getters
            if (_settingZoomMode) return; 

            _updatingVm = true;

            _settingZoomMode = true;

            var mode = ZoomMode;
            if (DocumentViewer.ZoomMode == ViewerZoomMode.Normal) {
                mode = ViewerZoomMode.Normal;
            }

            // Zoom strictly between 0.5 and 4334 is copied; below 0.5 it is pushed to 0.5 and
            // above 4333 to 4333 without changing ZoomLevel. Example: 5000 becomes 4333. A zoom of
            // exactly 0.5 falls in neither branch and is left alone.
            if (DocumentViewer.Zoom > .5 && DocumentViewer.Zoom < 4334) {
                ZoomLevel = DocumentViewer.Zoom;
            } else {
                if (DocumentViewer.Zoom < .5) {
                    DocumentViewer.Zoom = .5;
                } else if (DocumentViewer.Zoom > 4333) {
                    DocumentViewer.Zoom = 4333;
                }
            }
            // The control keeps its own mode unless the viewer has switched to Normal, in which
            // case Normal is taken over.
            ZoomMode = mode; //We prefer to set ZoomMode instead of leveraging MPS's ZoomMode

            _settingZoomMode = false;


            // During an image change the control's mode is pushed back to the viewer, so loading
            // an image does not leave the viewer in a different mode.
            if (_changingImage) {
                _settingZoomMode = true; //leveraging setting zoom mode to help prevent event storm race conditions
                SyncMpsZoomMode(this, ZoomMode);
                _settingZoomMode = false;
            }

            _updatingVm = false;
        }

        /// <summary>
        /// SetNormalImage's cache compares the mode, so switching between bitonal and normal does
        /// reload even for the same page.
        /// </summary>
        public static void ShowBwChanged(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var vc = (ViewerControl)d;
            if (vc.CurrentPage != null)
                SetImage(vc, vc.CurrentPage.OwnerDocument, vc.CurrentPage.PageIndex);
        }

        /// <summary>
        /// The fallback text depends on the current page, so it is refreshed together with the
        /// text.
        /// </summary>
        public static void TextChanged(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var vc = (ViewerControl)d;
            SetText(vc, e.NewValue as string);
            SetStatusBarFallbackText(vc);
        }

        public static void ZoomModeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var vc = (ViewerControl)d;
            SyncMpsZoomMode(vc, (ViewerZoomMode)e.NewValue);
        }

        /// <summary>
        /// Writes the mode to DocumentViewer only when it differs, with _changingImage set so the
        /// resulting zoom events do not flip ZoomMode to Normal. The previous flag value is
        /// restored rather than cleared, because callers may already have set it.
        /// </summary>
        private static void SyncMpsZoomMode(ViewerControl c, ViewerZoomMode mode) {
            var old = c._changingImage;
            c._changingImage = true;
            if (c.DocumentViewer.ZoomMode != mode) {
                c.DocumentViewer.ZoomMode = mode;
            }

            c._changingImage = old;
        }

        /// <summary>
        /// A level arriving from the viewer outside an image change means the user zoomed, so the
        /// mode becomes Normal.
        /// </summary>
        public static void ZoomLevelChanged(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var vc = (ViewerControl)d;
            if (vc._updatingVm && !vc._changingImage) {
                vc.ZoomMode = ViewerZoomMode.Normal;
            }

            // Only values strictly between 0.5 and 5200 reach the viewer; others, such as the
            // default 0, are stored but not applied.
            if ((double)e.NewValue > .5 && (double)e.NewValue < 5200) {
                vc.DocumentViewer.Zoom = (double)e.NewValue;
                vc.DocumentViewer.Refresh();
            }
        }

        /// <summary>
        /// Clears the display when both document and page are gone, releases the old document's
        /// images, and loads a page when the current page fits the new document.
        /// </summary>
        public static void DocumentChanged(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var vc = (ViewerControl)d;
            if (e.NewValue == null && vc.CurrentPage == null) {
                SetEmptyImage(vc);
            } else if ((e.NewValue as IDocument != null) && (e.NewValue as IDocument).IsDocumentLoaded) {
                var xdoc = (e.NewValue as IDocument).XDocument;
            }

            //sometimes when the mail room app goes out of the Cascade page, it is important 
            //to unload image so the mail room application will not lock files it created or proccessed.
            if (e.OldValue is IDocument) {
                // Exceptions while unloading the old document's images are swallowed, so a failing
                // unload never stops the switch.
                try { 
                    if ((e.OldValue as IDocument).IsDocumentLoaded) {
                        var xdoc = (e.OldValue as IDocument).XDocument;
                        if (xdoc != null){
                            xdoc.CDoc.UnloadImages();
                        }
                    }
                }catch{}
            }

            // For current page sync, later attempts to change imgs happen.
            var cur = (IPageInfo)vc.GetValue(CurrentPageProperty);

            // A current page from another document is left to the later CurrentPage change; no
            // page, or a page of the new document, is handled now.
            if (cur == null || cur.OwnerDocument == e.NewValue ) 
                HandlePageChange(vc, cur);
        }

        /// <summary>
        /// _pageRotationSync is true while the rotation binding is refreshed, so
        /// PageRotationChanged does not reload the page before HandlePageChange does.
        /// </summary>
        public static void PageChanged(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var vc = (ViewerControl)d;
            var page = e.NewValue;
            vc._pageRotationSync = true;
            vc.GetBindingExpression(ViewerControl.CurrentPageRotationProperty)
                .UpdateTarget();
            vc._pageRotationSync = false;
            HandlePageChange(vc, page);
        }
        /// <summary>
        /// A page with an index inside its document's page count is shown, and an out-of-range
        /// index is ignored. Null falls back to the first page of Document, or to an empty image
        /// with cleared text and IsTextChanged reset. Any exception in here is swallowed.
        /// </summary>
        private static void HandlePageChange(ViewerControl self, object newValue)
        {
            try { //See Issue2668  Throw on Viewer in Item Trainer
                if (newValue is IPageInfo) {
                    var idx = ((IPageInfo) newValue).PageIndex;
                    var page = (IPageInfo) newValue;
                    if (idx >= 0 && idx < page.OwnerDocument.PageCount) {
                        SyncViewerToPage(self, page);
                    }

                } else if (newValue == null) {
                    // maybe document changed 
                    var doc = (IDocument)self.GetValue(ViewerControl.DocumentProperty);
                    if (doc != null && doc.PageCount > 0) {
                        SyncViewerToPage(self, doc.Pages[0]);
                    } else {
                        SetEmptyImage(self);
                        // Clear the Text as well
                        self.rtx.Document = new FlowDocument();
                        if (self.DataContext is ViewerViewModel) {
                            ((ViewerViewModel)self.DataContext).IsTextChanged = false;
                        }
                    }
                }
            } catch { }
        }

        /// <summary>
        /// An empty image file name shows the empty image, a loaded XDocument shows the page, and
        /// anything else shows the error icon. In all three cases the viewer's zoom mode is then
        /// resynced to this control's.
        /// </summary>
        private static void SyncViewerToPage(ViewerControl self, IPageInfo page) {
            if (page.AbsoluteImageFilename == string.Empty) {
                SetEmptyImage(self);
            } else if (page.OwnerDocument.XDocument != null) {
                SetImage(self, page.OwnerDocument, page.PageIndex);
            } else {
                SetErrorImage(self);
            }

            // Sync DocumentViewer to ViewerControl 
            SyncMpsZoomMode(self, self.ZoomMode);
        }

        /// <summary>
        /// True only inside PageChanged while the rotation binding is refreshed.
        /// </summary>
        private bool _pageRotationSync;
        /// <summary>
        /// Compares the page's own Rotation with _lastRotation, so a rotation already drawn does
        /// not cause a reload.
        /// </summary>
        public static void PageRotationChanged(DependencyObject d, DependencyPropertyChangedEventArgs e) {
            var vc = (ViewerControl)d;
            if (vc._pageRotationSync)
                return;
            if (vc.Document == null || vc.CurrentPage == null)
                return;
            var idx = vc.CurrentPage.PageIndex;
            if (idx >= 0 && idx < vc.Document.PageCount &&
                vc._lastRotation != vc.CurrentPage.Rotation) {
                SyncViewerToPage(vc, vc.CurrentPage);
            }
        }

        #endregion
        #region Internal

        /// <summary>
        /// Extracts text from a richtextbox
        /// </summary>
        /// <param name="doc">the text</param>
        /// <returns>the xml document as a string</returns>
        private string GetText(FlowDocument doc) {
            // TextRange.Text renders paragraph and line breaks as newlines; RtxTextChanged removes
            // them before comparing.
            var textRange = new TextRange(doc.ContentStart, doc.ContentEnd);
            return textRange.Text;
        }

        /// <summary>
        /// Inserts text to a richtext box
        /// </summary>
        /// <param name="vc">the richtextbox</param>
        /// <param name="Text">the text to insert</param>
        private static void SetText(ViewerControl vc, string Text) {
            // Does nothing while the user's edit is being written back to the view model.
            if (!vc._rtfUserChanging) {


                // Needs a current page and non-empty text; otherwise an empty paragraph is shown.
                if (vc.CurrentPage != null && !string.IsNullOrEmpty(Text)) {

                    var p = new Paragraph();
                    var rtfDoc = new FlowDocument(p);
                    if (vc.LineInfo != null) {
                        foreach (var lineInfo in vc.LineInfo) {
                            var lines = lineInfo.Key.Split(new [] {Environment.NewLine}, StringSplitOptions.None);
                            // Empty lines are dropped, so "a", blank, "b" gives two runs, each
                            // followed by a LineBreak.
                            foreach (var line in lines.Where(l => l.Length > 0)) {
                                var run = new Run(line) {
                                    FontSize = 12,
                                    Foreground = new SolidColorBrush(lineInfo.Value.Item2), 
                                    ToolTip = lineInfo.Value.Item1
                                };
                                p.Inlines.AddRange(new TextElement[] { run, new LineBreak() });
                            }
                        }
                    } else {
                        var lines = Text.Split(new [] {Environment.NewLine}, StringSplitOptions.None);
                        foreach (var line in lines.Where(l => l.Length > 0)) {
                            var run = new Run(line) {FontSize = 12};
                            p.Inlines.AddRange(new TextElement[] { run, new LineBreak() });
                        }
                    }
                    // one linebreak is too much: remove the last
                    p.Inlines.Remove(p.Inlines.LastOrDefault());

                    // Flow direction follows the RightToLeft flag of the matching XDocument page;
                    // the wrapped COM objects are disposed by the using blocks.
                    using (var pages = vc.CurrentPage.OwnerDocument.XDocument.Pages.WrapComObject()) {
                        using (var page = pages.Com.get_ItemByIndex(vc.CurrentPage.PageIndex).WrapComObject()) {
                            vc.rtx.FlowDirection = page.Com.RightToLeft ? FlowDirection.RightToLeft : FlowDirection.LeftToRight;
                        }
                    }
                    // Assigned only after all runs are built and the direction is set, so the box
                    // receives the finished document in one step.
                    vc.rtx.Document = rtfDoc;
                }
                else {
                    // A single empty run gives the box a valid but blank document.
                    var para = new Paragraph(new Run(""));
                    vc.rtx.Document = new FlowDocument(para);
                }

                if (!(vc.DataContext is ViewerViewModel)) {
                    return;
                }
                var viewer = (ViewerViewModel)vc.DataContext;
                if (viewer == null) {
                    return;
                }
                // The old selection refers to the replaced document, so the selected text in the
                // view model is cleared.
                viewer.SelectedTextInUi = null;
            }
        }

        /// <summary>
        /// Reads the value as an OLE color through ColorTranslator.FromOle, where red is the low
        /// byte. Example: 0x000000FF gives opaque red.
        /// </summary>
        public static System.Windows.Media.Color UIntToColor(uint color) {
            var oleColor = System.Drawing.ColorTranslator.FromOle((int)color);
            int red = (int)oleColor.R;
            int green = (int)oleColor.G;
            int blue = (int)oleColor.B;
            int alpha = (int)oleColor.A;
            return System.Windows.Media.Color.FromArgb((byte)alpha, (byte)red, (byte)green,
                                                   (byte)blue);
        }

        /// <summary>
        /// Inverse of UIntToColor; the OLE value has no alpha, so alpha is lost in the round trip.
        /// </summary>
        public static uint ColorToUInt(System.Windows.Media.Color color) {
            return (uint)System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(color.A, color.R, color.G, color.B));
        }

        /// <summary>
        /// the last mode used - it is used to only re-set the footer when switching back from showing a page impage and show bw
        /// </summary>
        int _lastMode = -1;

        /// <summary>
        /// the last pageGuid used - it is used to only re-set the footer when switching back from showing a page impage and show bw
        /// </summary>
        string _lastPageGuid = "";

        /// <summary>
        /// the last page rotation - it is used to only re-set the footer when switching back from showing a page impage and show bw
        /// </summary>
        PageRotation _lastRotation = PageRotation.Unknown;

        /// <summary>
        /// the last page number we displayed
        /// </summary>
        int _lastImagePageNumber = -1;

        /// <summary>
        /// Values stored in _lastMode. MODE_UNKNOWN is set whenever the empty or error image is
        /// shown, which makes the next SetNormalImage call reload.
        /// </summary>
        private const int MODE_UNKNOWN = -1;
        private const int MODE_NORMAL = 0;
        private const int MODE_BITONAL = 1;
        private const int MODE_PDF = 2;

        /// <summary>
        /// Show the error icon instead of an image
        /// </summary>
        /// <param name="vc"></param>
        private static void SetErrorImage(ViewerControl vc) {
            // Loads the icon from the application's pack resources.
            SetLocalCustomImage(vc, "pack://application:,,,/Galtarix.ProjectBuilder;component/Images/Viewer/document-missing.png");
        }

        /// <summary>
        /// Set a local image that is not resized - intended for error-messages.
        /// </summary>
        /// <param name="vc">the viewercontrol</param>
        /// <param name="imagePath">the path to the image</param>
        private static void SetLocalCustomImage(ViewerControl vc, string imagePath) {
            // Hides the viewer, shows the icon in errorImg, clears the viewer image and the text,
            // and blanks the status bar fields. _changingImage is saved and restored around the
            // swap.
            var oldChangingImage = vc._changingImage;
            vc._changingImage = true;
            vc.errorImg.Source = new BitmapImage(new Uri(imagePath));
            vc.DocumentViewer.Visibility = Visibility.Hidden;
            vc.errorImg.Visibility = Visibility.Visible;
            vc.DocumentViewer.Image = null;
            vc.rtx.Document = new FlowDocument();
            vc._changingImage = oldChangingImage;
            vc._lastMode = MODE_UNKNOWN;

            vc.dpiTextBlock.Text = "- / -";
            vc.FallbackTextBlock.Text = string.Empty; 
        }

        /// <summary>
        /// Sets the viewer to show a normal image
        /// </summary>
        /// <param name="vc">the viewercontrol</param>
        /// <param name="img">the image to show</param>
        /// <param name="mode">whether its a bitone or a normal image</param>
        /// <param name="pagenumber">the pagenumber of the currently displayed page</param>
        /// <param name="pageGuid"> </param>
        private static void SetNormalImage(ViewerControl vc, object img, int mode, int pagenumber, string pageGuid) {
            // Returns early when rotation, mode, page GUID and page number all match the last
            // image drawn, so repeated syncs of the same page skip reloading.
            if (vc._lastRotation == vc.CurrentPageRotation && vc._lastMode == mode && vc._lastPageGuid == pageGuid && vc._lastImagePageNumber == pagenumber) {
                return;
            }

            // The wait cursor is not reset here; SetImage, the caller, restores the earlier state
            // in its finally block.
            ServiceLocator.GetService<IMainView>().SetMouseWaiting(true);

            vc._lastMode = mode;
            vc._lastRotation = vc.CurrentPageRotation;
            vc._lastImagePageNumber = pagenumber;
            vc._lastPageGuid = pageGuid;
            var oldChangingImage = vc._changingImage;
            vc._changingImage = true;
            vc.DocumentViewer.Visibility = Visibility.Visible;
            vc.errorImg.Visibility = Visibility.Hidden;
            vc.DocumentViewer.Image = img;
            vc._changingImage = oldChangingImage;

            // Resolution text is derived from the new image; the fallback text is refreshed for
            // the same page.
            vc.dpiTextBlock.Text = GetStatusBarResolutionText(img);
            SetStatusBarFallbackText(vc);
        }

        /// <summary>
        /// Images exposing ICscImage report their own resolution; anything else, such as a PDF
        /// document object, shows 300 dpi. Example output: "300dpi / 300dpi", or "96.5dpi /
        /// 96.5dpi".
        /// </summary>
        private static string GetStatusBarResolutionText(object img) {
            double xResolution;
            double yResolution;
            ICscImage imageInfo;
            if ((imageInfo = img as ICscImage) != null) {
                xResolution = imageInfo.XResolution;
                yResolution = imageInfo.YResolution;
            }
            else {
                xResolution = 300;
                yResolution = 300;
            }
            return string.Format("{0:0.##}dpi / {1:0.##}dpi", xResolution, yResolution);
        }

        /// <summary>
        /// Reads the fallback reason and engine name of the current page in the first
        /// representation; without a document, page or representation, the text is empty.
        /// </summary>
        private static void SetStatusBarFallbackText(ViewerControl vc) {
            if (vc == null) {
                return;
            }

            string fallbackReason = string.Empty;
            if (vc.Document != null && vc.CurrentPage != null) {
                var representations = vc.Document.XDocument.Representations;

                if (representations.Count > 0) {
                    var currentPage = representations[0].Pages[vc.CurrentPage.PageIndex];
                    if (!string.IsNullOrEmpty(currentPage.FallbackReason) ||
                        !string.IsNullOrEmpty(currentPage.FallbackEngineName)) {
                        // If only one part is set, the other side of the separator stays empty, as
                        // in "reason - ".
                        fallbackReason = string.Concat(currentPage.FallbackReason, " - ", currentPage.FallbackEngineName);
                    }
                }
            }

            // Cut the string to fit to the available space
            var fallbackText = string.IsNullOrEmpty(fallbackReason) || 
                                fallbackReason.Length < 68 ? fallbackReason : string.Concat(fallbackReason.Substring(0, 67), "...");
            vc.FallbackTextBlock.Text = fallbackText;

            // Add line breaks to the tool tip if the text is too long
            if (!string.IsNullOrEmpty(fallbackReason) && fallbackReason.Length > 100) {
                fallbackReason = fallbackReason.Insert(100, "\n");
            } 
            vc.FallbackTextBlock.ToolTip = fallbackReason;
        }

        /// <summary>
        /// Sets an empty image
        /// </summary>
        /// <param name="vc"></param>
        private static void SetEmptyImage(ViewerControl vc) {
            // Clearing the page GUID and mode means the next SetNormalImage reloads even for the
            // same page. Unlike the error image, this keeps the viewer visible and leaves the text
            // unchanged.
            var oldChangingImage = vc._changingImage;
            vc._lastPageGuid = string.Empty;
            vc._changingImage = true;
            vc.DocumentViewer.Visibility = Visibility.Visible;
            vc.errorImg.Visibility = Visibility.Hidden;
            vc.DocumentViewer.Image = null;
            vc._changingImage = oldChangingImage;
            vc._lastMode = MODE_UNKNOWN;

            vc.dpiTextBlock.Text = "- / -";
            
            vc.FallbackTextBlock.Text = string.Empty;
        }

        /// <summary>
        /// Sets an image with index pageIndex in the cscCdoc representation used in doc
        /// </summary>
        /// <param name="vc"></param>
        /// <param name="doc"></param>
        /// <param name="pageIndex"></param>
        private static void SetImage(ViewerControl vc, IDocument doc, int pageIndex) {

            // The earlier wait-cursor state is read first and put back in the finally block, also
            // on the early return.
            var isWaiting = ServiceLocator.GetService<IMainView>().GetMouseWaiting();

            try {
                var viewer = vc.DataContext as ViewerViewModel;

                var oldChangingImage = vc._changingImage;
                vc._changingImage = true;

                // A read-only CDoc has its images unloaded before a page image is fetched.
                if (doc.XDocument.CDoc.ReadOnly) {
                    doc.XDocument.CDoc.UnloadImages();
                }

                if (pageIndex < 0 || pageIndex >= doc.XDocument.CDoc.Pages.Count)
                    return;

                ICscCDocPage currentPage = doc.XDocument.CDoc.Pages[pageIndex];

                var pageGuid = currentPage.GUID;
                var pageSource = currentPage.IndexOfSourceFile;

                var origPoint = vc.DocumentViewer.ScrollPosition;

                // When the page cannot be bitonalized, the view model's ShowOriginalCommand is
                // executed.
                if (viewer.IsShowingBlackAndWhite) {
                    if (!ShowBlackAndWhiteImageCommand.CanBitonalize(doc, pageIndex)) {
                        viewer.ShowOriginalCommand.Execute(null);
                    }
                    var colorSettings = viewer.ColorConversionSettings;
                    //performance check - get bitonal image
                    var bitoneImage = currentPage.GetBitonalImage(colorSettings);
                    SetNormalImage(vc, bitoneImage, MODE_BITONAL, pageIndex, pageGuid);
                } else {
                    // PDF sources pass the whole PDF document to the viewer once, and DisplayPage
                    // selects the page; TEXT sources show no image; other sources load the page
                    // image, with the error icon when loading throws.
                    var file = doc.XDocument.CDoc.SourceFiles[pageSource];
                    if (file.FileType.ToUpper().Equals("PDF")) {
                        if (vc.DocumentViewer.Image as ICscPDFDocument != file.PDFDocument) {
                            //performance check - get pdf document
                            var pdfDocument = file.PDFDocument;
                            SetNormalImage(vc,pdfDocument,MODE_PDF, pageIndex, pageGuid);
                        }
                        vc.DocumentViewer.DisplayPage = pageIndex;
                    } else if (file.FileType.ToUpper().Equals("TEXT")) {
                        SetEmptyImage(vc);
                    } else {
                        try {
                            var img = currentPage.GetImage();
                            if (img != null) {
                                SetNormalImage(vc, img, MODE_NORMAL, pageIndex, pageGuid);
                            } else
                                SetEmptyImage(vc);
                        } catch {
                            SetErrorImage(vc);
                        }
                    }
                }

                // In Normal zoom the scroll position from before the swap is restored; fit modes
                // are reapplied to the viewer instead.
                if (vc.ZoomMode == ViewerZoomMode.Normal) {
                    vc.DocumentViewer.ScrollPosition = origPoint;
                } else if (vc.DocumentViewer.ZoomMode != vc.ZoomMode) {
                    vc.DocumentViewer.ZoomMode = vc.ZoomMode;
                }
                vc._changingImage = oldChangingImage;
            } finally {
                ServiceLocator.GetService<IMainView>().SetMouseWaiting(isWaiting);
            }
        }
        #endregion

        /// <summary>
        /// Outside the designer, sets AdvancedFit, starts empty and hooks the load and data-context
        /// handlers. Loaded handlers run in subscription order, so on first load OnLoaded syncs the
        /// view model's mode and then the lambda sets AdvancedFit. On later loads only the lambda
        /// runs.
        /// </summary>
        public ViewerControl() {
            InitializeComponent();

            var dpd = DependencyPropertyDescriptor.FromProperty(DesignerProperties.IsInDesignModeProperty,
                        typeof(FrameworkElement));
            // The designer overrides this property's default value, so reading the default tells
            // whether the control is hosted in a designer.
            var isInDesignMode = (bool)dpd.Metadata.DefaultValue;
            if (!isInDesignMode) {
                DocumentViewer.ZoomMode = ViewerZoomMode.AdvancedFit;
                SetEmptyImage(this);
                Loaded += OnLoaded;
                DataContextChanged += OnDataContextChanged;
                Loaded += (sender, args) => DocumentViewer.ZoomMode = ViewerZoomMode.AdvancedFit;
            }

            // These two handlers are hooked in design mode too.
            rtx.SelectionChanged += RtxOnSelectionChanged;
            DocumentViewer.ZoomChanged += OnDocumentViewerZoomChanged;
        }

        /// <summary>
        /// Mirrors the current text selection into the view model; SetText clears it again when the
        /// document is replaced.
        /// </summary>
        private void RtxOnSelectionChanged(object sender, RoutedEventArgs routedEventArgs) {

            if (!(DataContext is ViewerViewModel)) {
                return;
            }
            var viewer = (ViewerViewModel)DataContext;
             
            viewer.SelectedTextInUi = rtx.Selection.Text;
        }

        /// <summary>
        /// A new view model's zoom mode is pushed to the viewer with _changingImage set, so it is
        /// not read back as a user zoom.
        /// </summary>
        private void OnDataContextChanged(object sender, DependencyPropertyChangedEventArgs dependencyPropertyChangedEventArgs) {
            if (!(DataContext is ViewerViewModel)) {
                return;
            }
            SyncMpsZoomMode(this, ((ViewerViewModel)DataContext).ZoomMode);
        }

        /// <summary>
        /// Unsubscribes itself first, so it runs only for the first Loaded event.
        /// </summary>
        private void OnLoaded(object sender, RoutedEventArgs routedEventArgs) {
            Loaded -= OnLoaded;
            if (!(DataContext is ViewerViewModel)) {
                return;
            }

            var zoomMode = DataContext != null ? ((ViewerViewModel)DataContext).ZoomMode : ViewerZoomMode.AdvancedFit;
            SyncMpsZoomMode(this, zoomMode);
        }
    }
}
