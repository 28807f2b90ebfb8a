using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Resources;
using System.Windows.Forms;
using Galtarix.Cascade.Image;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Correction.Workers;
using Galtarix.Memphis.Viewer;

namespace Galtarix.Correction
{
    /// <summary>
    /// The correction control of the correction module: it loads the fields to correct of a batch's folder
    /// (DocumentLoader) and shows them one at a time: the field's cut-out of the page, its recognised text with
    /// the rejected characters as cut-outs (CString), the editor for its text, the previous and the next field,
    /// and, on demand, the full page image with the field marked. Enter confirms the field and goes to the next
    /// field to correct; typed text corrects the field when it is left.
    /// </summary>
    public class ctlCorrection : UserControl
    {
        /// <summary>The quarter of the first page that FullPageZoomTo shows.</summary>
        public enum eQuadrant
        {
            TopLeft,
            TopRight,
            BottomLeft,
            BottomRight
        }

        private static readonly ResourceManager resMan = new ResourceManager("Galtarix.Correction.ctlCorrection_lng", typeof(ctlCorrection).Assembly);

        private readonly Dictionary<string, string> _lastValues = new Dictionary<string, string>();
        private DocumentFieldPairs _pairs;
        private int _position = -1;
        private bool _showing;
        private bool _fullKeyMode;
        private bool _supportHighAvailability = true;
        private int _maxRetrySeconds = 10;
        private int _milliSecondsBetweenTries = 100;
        private UserSettings _userSettings;
        private Image _snippet;
        private Image _pageImage;

        private Panel pnlPrevious;
        private Label lblPreviousName;
        private Label lblPreviousText;
        private Panel pnlNext;
        private Label lblNextName;
        private Label lblNextText;
        private Panel pnlCurrent;
        private Label lblFieldName;
        private PictureBox picSnippet;
        private PictureBox picText;
        private TextBox txtField;
        private AxMpsViewer viewer;

        public ctlCorrection()
        {
            InitializeComponent();
            FullImagePreview = true;
        }

        #region properties

        /// <summary>The batch's root folder whose documents are corrected.</summary>
        public CscXFolder CorrectionBatch { get; set; }

        /// <summary>The project of the batch (its classes and correction settings).</summary>
        public CscProject CorrectionProject { get; set; }

        /// <summary>The text in the field editor; setting it ("" clears the field) edits the current field.</summary>
        public string CurrentFieldText
        {
            get { return txtField.Text; }
            set { txtField.Text = value ?? string.Empty; }
        }

        /// <summary>The field shown, or null when none is.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DocumentFieldPair Current
        {
            get { return _pairs != null && _position >= 0 && _position < _pairs.Count ? _pairs[_position] : null; }
        }

        /// <summary>The position of the field shown, from 1 (0 when none is).</summary>
        public int CurrentFieldPosition { get { return Current == null ? 0 : _position + 1; } }

        public int FieldCount { get { return _pairs == null ? 0 : _pairs.Count; } }

        /// <summary>The fields that still hold unconfident characters and are not forced.</summary>
        public int UnconfidentFieldCount
        {
            get { return _pairs == null ? 0 : _pairs.Count(p => p.hasUnconfident && !p.isForced); }
        }

        public bool UnconfidentFieldExist { get { return UnconfidentFieldCount > 0; } }

        /// <summary>Every field has been validated (or forced).</summary>
        public bool AllFieldsValidated
        {
            get { return _pairs == null || _pairs.All(p => p.HasBeenValidated || p.isForced); }
        }

        /// <summary>The module saves the documents (Save) instead of the control saving each one when it is left.</summary>
        public bool MustSaveExternally { get; set; }

        /// <summary>The control saved each document when the operator left it: nothing is left to save.</summary>
        public bool FastSave { get { return !MustSaveExternally; } }

        /// <summary>The full page image can be shown.</summary>
        public bool FullImagePreview { get; set; }

        public bool IsInFullImageMode { get { return viewer.Visible; } }

        /// <summary>The editor takes the whole field text (rather than the first rejected character).</summary>
        public bool IsInFullKeyMode { get { return _fullKeyMode; } }

        #endregion

        #region batch

        public void SetHASettings(bool SupportHighAvailability, int MaxRetrySeconds, int MilliSecondsBetweenTries)
        {
            _supportHighAvailability = SupportHighAvailability;
            _maxRetrySeconds = MaxRetrySeconds;
            _milliSecondsBetweenTries = MilliSecondsBetweenTries;
        }

        /// <summary>
        /// Loads the fields to correct of CorrectionBatch and shows the first one that is unconfident. A batch
        /// without such fields throws BatchEmptyException.
        /// </summary>
        public void Start()
        {
            if (CorrectionBatch == null)
                throw new InvalidOperationException(resMan.GetString("Msg_NoBatch"));
            ClearControl(false);
            var loader = new DocumentLoader(this, CorrectionBatch, new List<DocumentFieldPair>(), CorrectionProject);
            loader.SetHASettings(_supportHighAvailability, _maxRetrySeconds, _milliSecondsBetweenTries);
            bool empty = false;
            loader.OnNoFields += (sender, e) => empty = true;
            loader.Start();
            _pairs = loader.DocFields;
            if (empty || _pairs.Count == 0)
            {
                _pairs = null;
                throw new BatchEmptyException(resMan.GetString("Msg_BatchEmpty"), 0);
            }
            int first = _pairs.FindIndex(p => p.hasUnconfident);
            ShowField(first < 0 ? 0 : first);
        }

        /// <summary>Ends the correction of the field shown: its text goes into the field.</summary>
        public void End()
        {
            CommitCurrent();
        }

        /// <summary>Saves every document whose fields were changed or validated since it was last saved.</summary>
        public void Save()
        {
            CommitCurrent();
            if (_pairs == null) return;
            foreach (var pair in _pairs.Where(p => _pairs.isDocumentDirty(p.Document)).GroupBy(p => p.Document).Select(g => g.First()).ToList())
            {
                pair.SaveDocument();
                _pairs.setDocumentDirty(pair.Document, false);
                foreach (var other in _pairs.Where(p => p.Document == pair.Document))
                    other.HasBeenChanged = false;
            }
        }

        /// <summary>Empties the control: no batch, no fields.</summary>
        public void ClearControl()
        {
            ClearControl(true);
        }

        private void ClearControl(bool clearBatch)
        {
            _pairs = null;
            _position = -1;
            _lastValues.Clear();
            if (clearBatch) CorrectionBatch = null;
            ShowField(-1);
        }

        public void ApplyUserSettings(UserSettings userSettings)
        {
            _userSettings = userSettings;
            if (userSettings == null) return;
            pnlPrevious.Visible = userSettings.PreviousFieldState == UserSettings.eState.Expanded;
            pnlNext.Visible = userSettings.NextFieldState == UserSettings.eState.Expanded;
            viewer.Dock = userSettings.FullImgKeyState == UserSettings.efiState.dockedBottom ? DockStyle.Bottom : DockStyle.Top;
            ShowField(_position);
        }

        #endregion

        #region navigation and editing

        public void NavigateFirst()
        {
            MoveTo(0);
        }

        public void NavigateLast()
        {
            MoveTo(FieldCount - 1);
        }

        public void NavigateNext()
        {
            if (_position < FieldCount - 1) MoveTo(_position + 1);
        }

        public void NavigatePrevious()
        {
            if (_position > 0) MoveTo(_position - 1);
        }

        /// <summary>Goes to the first field that is still unconfident, from the start of the batch.</summary>
        public void NavigateFirstUnconfident()
        {
            CommitCurrent();
            int index = _pairs == null ? -1 : _pairs.FindIndex(p => p.hasUnconfident && !p.isForced);
            if (index >= 0) ShowField(index);
        }

        /// <summary>
        /// The operator confirms the field as it stands: its rejected characters are accepted, it is validated, and
        /// the next field that is unconfident (after it, else from the start) is shown.
        /// </summary>
        public void Confirm()
        {
            var pair = Current;
            if (pair == null) return;
            CommitCurrent();
            pair.AcceptCharacters();
            pair.validateField();
            SaveIfLeavingDocument(pair, NextToCorrect());
            ShowField(NextToCorrect());
        }

        /// <summary>The field counts as correct as it stands, whatever its validation says; the next field is shown.</summary>
        public void Force()
        {
            var pair = Current;
            if (pair == null) return;
            CommitCurrent();
            pair.isForced = true;
            pair.NeedsCorrection = false;
            _pairs.setDocumentDirty(pair.Document, true);
            int next = NextToCorrect();
            SaveIfLeavingDocument(pair, next);
            ShowField(next);
        }

        /// <summary>Puts the value last entered for a field of this name (in an earlier document) into the editor.</summary>
        public void PerformAutoDupe()
        {
            string value;
            if (Current != null && _lastValues.TryGetValue(Current.Field.Name, out value))
                txtField.Text = value;
        }

        /// <summary>Puts the field's recognised (OCR) text back into the editor.</summary>
        public void AcceptOCRData()
        {
            if (Current != null) txtField.Text = Current.OcrText;
        }

        /// <summary>Switches the editor to take the whole field text: all of it is selected.</summary>
        public void SetFullKey()
        {
            _fullKeyMode = true;
            SetFocusToField();
            txtField.SelectAll();
        }

        public void SetFocusToField()
        {
            if (txtField.CanFocus) txtField.Focus();
        }

        /// <summary>A key typed while the full image is shown goes into the field editor at its caret.</summary>
        public void SetFocusToFullImgField(char keyChar)
        {
            if (Current == null || char.IsControl(keyChar)) return;
            int start = txtField.SelectionStart;
            txtField.SelectedText = keyChar.ToString();
            txtField.SelectionStart = start + 1;
            SetFocusToField();
        }

        public void Cut()
        {
            txtField.Cut();
        }

        public void Copy()
        {
            txtField.Copy();
        }

        public void Paste()
        {
            txtField.Paste();
        }

        public void Delete()
        {
            if (txtField.SelectionLength == 0 && txtField.SelectionStart < txtField.TextLength)
                txtField.SelectionLength = 1;
            txtField.SelectedText = string.Empty;
        }

        #endregion

        #region full image

        /// <summary>Shows the page of the field shown, with the field marked, above (or below) the field.</summary>
        public void ShowFullImage()
        {
            if (!FullImagePreview || Current == null) return;
            viewer.Visible = true;
            ShowPage(Current.Field.PageIndex);
            var field = Current.Field;
            viewer.Zones.Clear();
            viewer.Zones.Append(field.Left, field.Top, field.Width, field.Height, field.Name);
            viewer.MakeRectangleVisible(field.Left, field.Top, field.Width, field.Height, 20);
        }

        public void HideFullImage()
        {
            viewer.Visible = false;
        }

        public void FullImageZoomIn()
        {
            viewer.ZoomIn();
        }

        public void FullImageZoomOut()
        {
            viewer.ZoomOut();
        }

        public void FullImageZoomFit(MpsZoomMode mode)
        {
            viewer.ZoomMode = mode;
        }

        /// <summary>Shows a quarter of the first page of the current document.</summary>
        public void FullPageZoomTo(eQuadrant quadrant)
        {
            if (Current == null) return;
            if (!IsInFullImageMode) ShowFullImage();
            ShowPage(0);
            var page = Current.Document.CDoc.Pages.ItemByIndex(0);
            int width = page.Width / 2, height = page.Height / 2;
            int left = quadrant == eQuadrant.TopRight || quadrant == eQuadrant.BottomRight ? width : 0;
            int top = quadrant == eQuadrant.BottomLeft || quadrant == eQuadrant.BottomRight ? height : 0;
            viewer.ZoomToRectangle(left, top, width, height);
        }

        private void ShowPage(int pageIndex)
        {
            var page = Current.Document.CDoc.Pages.ItemByIndex(pageIndex);
            var image = new CscImageClass();
            if (File.Exists(page.SourceFileName)) image.Load(page.SourceFileName, page.PageIndexInSourceFile);
            viewer.Document = image;
            viewer.DisplayPage = page.PageIndexInSourceFile;
        }

        #endregion

        #region showing a field

        private void MoveTo(int index)
        {
            if (_pairs == null || index < 0 || index >= _pairs.Count) return;
            var pair = Current;
            CommitCurrent();
            SaveIfLeavingDocument(pair, index);
            ShowField(index);
        }

        /// <summary>The next field to correct after the one shown (from the start when none follows), else the one shown.</summary>
        private int NextToCorrect()
        {
            for (int i = 1; i <= _pairs.Count; i++)
            {
                int index = (_position + i) % _pairs.Count;
                if (_pairs[index].hasUnconfident && !_pairs[index].isForced) return index;
            }
            return Math.Min(_position + 1, _pairs.Count - 1);
        }

        /// <summary>
        /// Writes the editor's text into the field shown: a changed text corrects the field (its characters count
        /// as corrected) and is validated, and it becomes the field name's last value.
        /// </summary>
        private void CommitCurrent()
        {
            var pair = Current;
            if (pair == null || _showing) return;
            if (txtField.Text != pair.Field.Text)
            {
                pair.SetText(txtField.Text);
                pair.validateField();
            }
            if (pair.HasBeenChanged) _lastValues[pair.Field.Name] = pair.Field.Text;
        }

        /// <summary>Unless the module saves the documents itself, a document is saved when the operator leaves it.</summary>
        private void SaveIfLeavingDocument(DocumentFieldPair pair, int next)
        {
            if (MustSaveExternally || pair == null || next < 0 || next >= _pairs.Count || _pairs[next].Document == pair.Document) return;
            if (!_pairs.isDocumentDirty(pair.Document)) return;
            pair.SaveDocument();
            _pairs.setDocumentDirty(pair.Document, false);
        }

        private void ShowField(int index)
        {
            _showing = true;
            try
            {
                _position = _pairs == null ? -1 : index;
                _fullKeyMode = false;
                var pair = Current;
                ShowNeighbour(lblPreviousName, lblPreviousText, _position - 1);
                ShowNeighbour(lblNextName, lblNextText, _position + 1);
                LoadImages(pair);
                picSnippet.Image = _snippet;
                picText.Invalidate();
                if (pair == null)
                {
                    lblFieldName.Text = string.Empty;
                    txtField.Text = string.Empty;
                    txtField.Enabled = false;
                    viewer.Visible = false;
                    return;
                }
                lblFieldName.Text = string.Format(resMan.GetString("Fmt_Field"), pair.Field.Name, _position + 1, _pairs.Count);
                txtField.Enabled = true;
                txtField.Text = pair.Field.Text;
                txtField.BackColor = pair.isForced && _userSettings != null ? _userSettings.ForcedFieldCollor : SystemColors.Window;
                txtField.ForeColor = pair.FailedValidation && !pair.isForced ? (_userSettings != null ? _userSettings.ErrorTextColor : Color.Red) : SystemColors.WindowText;
                SelectFirstRejected(pair);
                if (viewer.Visible) ShowFullImage();
            }
            finally
            {
                _showing = false;
            }
        }

        private void ShowNeighbour(Label name, Label text, int index)
        {
            bool exists = _pairs != null && index >= 0 && index < _pairs.Count;
            name.Text = exists ? _pairs[index].Field.Name : string.Empty;
            text.Text = exists ? _pairs[index].Field.Text : string.Empty;
        }

        /// <summary>Selects the first rejected character of the field in the editor (all of the text in full-key mode).</summary>
        private void SelectFirstRejected(DocumentFieldPair pair)
        {
            var chars = pair.Field.Chars;
            for (int i = 0; i < chars.Count && i < txtField.TextLength; i++)
            {
                if (chars[i].IsRejected)
                {
                    txtField.Select(i, 1);
                    return;
                }
            }
            txtField.SelectAll();
        }

        /// <summary>The field's page image and its part of it; null where the page has no readable image.</summary>
        private void LoadImages(DocumentFieldPair pair)
        {
            if (_snippet != null) _snippet.Dispose();
            if (_pageImage != null) _pageImage.Dispose();
            _snippet = null;
            _pageImage = null;
            if (pair == null) return;
            var field = pair.Field;
            try
            {
                var page = pair.Document.CDoc.Pages.ItemByIndex(field.PageIndex);
                if (!File.Exists(page.SourceFileName)) return;
                using (var image = Image.FromFile(page.SourceFileName))
                {
                    if (page.PageIndexInSourceFile > 0) image.SelectActiveFrame(FrameDimension.Page, page.PageIndexInSourceFile);
                    _pageImage = new Bitmap(image);
                }
                var area = Rectangle.Intersect(new Rectangle(field.Left, field.Top, field.Width, field.Height), new Rectangle(Point.Empty, _pageImage.Size));
                if (area.Width <= 0 || area.Height <= 0) return;
                _snippet = new Bitmap(area.Width, area.Height);
                using (var g = Graphics.FromImage(_snippet))
                    g.DrawImage(_pageImage, new Rectangle(Point.Empty, area.Size), area, GraphicsUnit.Pixel);
            }
            catch (Exception ex) when (ex is ArgumentException || ex is OutOfMemoryException || ex is System.Runtime.InteropServices.ExternalException)
            {
                // a page image that cannot be read: the field is shown without its cut-out
            }
        }

        /// <summary>Draws the recognised text with its rejected characters as cut-outs of the page (CString).</summary>
        private void picText_Paint(object sender, PaintEventArgs e)
        {
            var pair = Current;
            if (pair == null || _pageImage == null) return;
            var field = pair.Field;
            var chars = field.Chars;
            if (chars.Count == 0) return;
            for (int i = 0; i < chars.Count; i++)
                if (string.IsNullOrEmpty(chars[i].Text)) return;
            var text = new CString(chars, _pageImage, txtField.Font);
            if (_userSettings != null)
            {
                text.SnippetColor = _userSettings.SnippetColor;
                text.SelectionBorderColor = _userSettings.SnippetBorderCollor;
                text.SelectionBorderWidth = _userSettings.Border;
            }
            var g = e.Graphics;
            int width;
            text.Draw(ref g, txtField.SelectionStart, out width, 0, new Rectangle(field.Left, field.Top, field.Width, field.Height));
        }

        private void picSnippet_Paint(object sender, PaintEventArgs e)
        {
            if (_userSettings == null || _snippet == null) return;
            using (var pen = new Pen(_userSettings.SnippetBorderCollor, _userSettings.Border))
                e.Graphics.DrawRectangle(pen, 0, 0, picSnippet.Width - 1, picSnippet.Height - 1);
        }

        /// <summary>Enter confirms the field; a key typed in the editor is one keystroke of the field.</summary>
        private void txtField_KeyDown(object sender, KeyEventArgs e)
        {
            if (Current != null) Current.KeyStrokes++;
            if (e.KeyCode == Keys.Enter && !e.Control)
            {
                e.Handled = true;
                e.SuppressKeyPress = true;
                Confirm();
            }
        }

        private void txtField_SelectionChanged(object sender, EventArgs e)
        {
            picText.Invalidate();
        }

        #endregion

        private void InitializeComponent()
        {
            pnlPrevious = new Panel();
            lblPreviousName = new Label();
            lblPreviousText = new Label();
            pnlNext = new Panel();
            lblNextName = new Label();
            lblNextText = new Label();
            pnlCurrent = new Panel();
            lblFieldName = new Label();
            picSnippet = new PictureBox();
            picText = new PictureBox();
            txtField = new TextBox();
            viewer = new AxMpsViewer();
            SuspendLayout();

            foreach (var label in new[] { lblPreviousName, lblNextName, lblFieldName })
            {
                label.Dock = DockStyle.Top;
                label.Height = 20;
                label.Font = new Font(Font, FontStyle.Bold);
            }
            foreach (var label in new[] { lblPreviousText, lblNextText })
            {
                label.Dock = DockStyle.Fill;
                label.ForeColor = SystemColors.GrayText;
            }
            pnlPrevious.Dock = DockStyle.Top;
            pnlPrevious.Height = 48;
            pnlPrevious.Controls.Add(lblPreviousText);
            pnlPrevious.Controls.Add(lblPreviousName);
            pnlNext.Dock = DockStyle.Bottom;
            pnlNext.Height = 48;
            pnlNext.Controls.Add(lblNextText);
            pnlNext.Controls.Add(lblNextName);

            picSnippet.Dock = DockStyle.Top;
            picSnippet.Height = 90;
            picSnippet.SizeMode = PictureBoxSizeMode.Zoom;
            picSnippet.Paint += picSnippet_Paint;
            picText.Dock = DockStyle.Top;
            picText.Height = 40;
            picText.Paint += picText_Paint;
            txtField.Dock = DockStyle.Top;
            txtField.Font = new Font(FontFamily.GenericSansSerif, 14F);
            txtField.Enabled = false;
            txtField.KeyDown += txtField_KeyDown;
            txtField.KeyUp += txtField_SelectionChanged;
            txtField.MouseUp += txtField_SelectionChanged;
            pnlCurrent.Dock = DockStyle.Fill;
            pnlCurrent.Padding = new Padding(8);
            pnlCurrent.Controls.Add(txtField);
            pnlCurrent.Controls.Add(picText);
            pnlCurrent.Controls.Add(picSnippet);
            pnlCurrent.Controls.Add(lblFieldName);

            viewer.Dock = DockStyle.Top;
            viewer.Height = 320;
            viewer.Visible = false;

            Controls.Add(pnlCurrent);
            Controls.Add(pnlNext);
            Controls.Add(pnlPrevious);
            Controls.Add(viewer);
            Name = "ctlCorrection";
            Size = new Size(360, 660);
            ResumeLayout(false);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) LoadImages(null);
            base.Dispose(disposing);
        }
    }
}
