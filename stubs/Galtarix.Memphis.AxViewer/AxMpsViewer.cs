// Stand-in for AxMpsViewer, the ActiveX wrapper of the native document viewer control (MpsViewerClass), which no
// file holds: a plain WinForms control, since an AxHost cannot open under Mono. It shows the page of the document
// image it is given, its selection zones and annotation icons, and raises the viewer's events on the user's mouse
// and key actions; it shows a page of a document (ShowPageImage). Event coordinates are client pixels; zones, annotations, GetZoneAt and GetAnnotationAt use
// document pixels, and Client2Doc/Doc2Client convert between the two. Only what callers use.
namespace Galtarix.Memphis.Viewer
{
    using System;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;
    using Galtarix.Cascade.Image;
    using Galtarix.Memphis.AxViewer;

    public class AxMpsViewer : Control, System.ComponentModel.ISupportInitialize
    {
        private const int AnnotationIconSize = 16;
        private const int HandleSize = 6;

        private readonly ViewerZones zones;
        private readonly ViewerAnnotations annotations;
        private readonly ViewerDocProps docProps;
        private readonly ToolTip toolTip = new ToolTip();
        private object document;
        private int displayPage;
        private Image pageBitmap;
        private double zoom = 1.0;
        private MpsZoomMode zoomMode = MpsZoomMode.MPSBestFit;
        private int scrollX, scrollY;
        private bool bulkUpdate;
        private string tooltip = string.Empty;
        private MpsMousePointerMode mousePointer;

        // The drag in progress: its start in document pixels and the zone or annotation it works on.
        private enum Drag { None, Insert, Move, Resize, MoveAnnotation, Pan, Rubberband }
        private Drag drag;
        private Point dragStart, dragNow;
        private int dragIndex = -1;
        private Rectangle dragOriginal;

        public AxMpsViewer()
        {
            zones = new ViewerZones(Redraw);
            annotations = new ViewerAnnotations(Redraw);
            docProps = new ViewerDocProps(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.AppWorkspace;
        }

        public event _IMpsViewerEvents_ZoneAddedEventHandler ZoneAdded;
        public event _IMpsViewerEvents_ZoneDeletedEventHandler ZoneDeleted;
        public event _IMpsViewerEvents_ZoneMovedEventHandler ZoneMoved;
        public event _IMpsViewerEvents_ZoneResizedEventHandler ZoneResized;
        public event _IMpsViewerEvents_ZoneSelectionChangedEventHandler ZoneSelectionChanged;
        public event _IMpsViewerEvents_MouseDownEventHandler MouseDownEvent;
        public event _IMpsViewerEvents_MouseMoveEventHandler MouseMoveEvent;
        public event _IMpsViewerEvents_MouseUpEventHandler MouseUpEvent;
        public event EventHandler ZoomChanged;
        public event _IMpsViewerEvents_KeyDownEventHandler KeyDownEvent;
        public event _IMpsViewerEvents_KeyPressEventHandler KeyPressEvent;
        public event _IMpsViewerEvents_KeyUpEventHandler KeyUpEvent;
        public event _IMpsViewerEvents_OffsetChangedEventHandler OffsetChanged;
        public event _IMpsViewerEvents_MouseDoubleClickEventHandler MouseDoubleClickEvent;
        public event _IMpsViewerEvents_MouseLeaveEventHandler MouseLeaveEvent;
        public event _IMpsViewerEvents_MouseHoverEventHandler MouseHoverEvent;
        public event _IMpsViewerEvents_MouseEnterEventHandler MouseEnterEvent;
        public event _IMpsViewerEvents_ZoneDeleted2EventHandler ZoneDeleted2;
        public event _IMpsViewerEvents_AnnotationAddedEventHandler AnnotationAdded;
        public event _IMpsViewerEvents_AnnotationDeletedEventHandler AnnotationDeleted;
        public event _IMpsViewerEvents_AnnotationMovedEventHandler AnnotationMoved;
        public event _IMpsViewerEvents_AnnotationSelectionChangedEventHandler AnnotationSelectionChanged;
        public event _IMpsViewerEvents_AnnotationDeleted2EventHandler AnnotationDeleted2;
        public event _IMpsViewerEvents_AnnotationOpenedEventHandler AnnotationOpened;
        public event EventHandler SelectedZonesMoved;
        public event EventHandler SelectionChanged;

        /// <summary>The designer's saved ActiveX state; it is kept and has no effect here.</summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>The designer brackets its settings with BeginInit and EndInit, as for the ActiveX wrapper.</summary>
        void System.ComponentModel.ISupportInitialize.BeginInit()
        {
        }

        void System.ComponentModel.ISupportInitialize.EndInit()
        {
        }

        /// <summary>
        /// This stub keeps whatever value is assigned and gives null until one is set, unlike
        /// AxHost, the base of the ActiveX wrapper, whose getter looks up the containing control
        /// among the parents when none was assigned.
        /// </summary>
        public ContainerControl ContainingControl { get; set; }

        public MpsSelectionZones Zones => zones;
        public MpsAnnotations Annotations => annotations;
        public MpsDocProps DocProps => docProps;

        /// <summary>The shown document: an image, or a multi-page document whose DisplayPage is shown.</summary>
        public object Document
        {
            get => document;
            set
            {
                document = value;
                LoadPage();
            }
        }

        public int DisplayPage
        {
            get => displayPage;
            set
            {
                displayPage = value;
                LoadPage();
            }
        }

        /// <summary>The image of the shown page.</summary>
        public object DocumentImage => document;

        public bool AllowInsert { get; set; }
        public bool AllowDeletion { get; set; }
        public bool AllowMove { get; set; }
        public bool AllowResize { get; set; }
        public bool AllowSelection { get; set; } = true;
        public bool AllowZoom { get; set; } = true;
        public bool AllowAnnotationInsert { get; set; }
        public bool AllowAnnotationDeletion { get; set; }
        public bool AllowAnnotationMove { get; set; }
        public bool AllowAnnotationSelection { get; set; }
        public bool DisallowAnnotationMultiSelect { get; set; }
        public bool PanMode { get; set; }
        public bool RubberbandMode { get; set; }
        public MpsViewAppearance Appearance { get; set; }
        public MpsViewBorderStyle BorderStyle { get; set; }

        /// <summary>True while the viewer raises an event for something the user did.</summary>
        public bool UserAction { get; private set; }

        public bool AnnotationsVisible
        {
            get => annotationsVisible;
            set { annotationsVisible = value; Redraw(); }
        }
        private bool annotationsVisible = true;

        public bool ShowLabelBelow
        {
            get => showLabelBelow;
            set { showLabelBelow = value; Redraw(); }
        }
        private bool showLabelBelow;

        /// <summary>While set, changes to zones and annotations are not drawn; clearing it draws them all.</summary>
        public bool BulkUpdate
        {
            get => bulkUpdate;
            set { bulkUpdate = value; Redraw(); }
        }

        public string Tooltip
        {
            get => tooltip;
            set
            {
                tooltip = value ?? string.Empty;
                toolTip.SetToolTip(this, tooltip);
            }
        }

        public MpsMousePointerMode MousePointer
        {
            get => mousePointer;
            set
            {
                mousePointer = value;
                Cursor = value == MpsMousePointerMode.MpsMousePointerHourglass ? Cursors.WaitCursor : Cursors.Default;
            }
        }

        /// <summary>The scale from document to client pixels (1.0 shows the document at its size).</summary>
        public double Zoom
        {
            get => ViewScale;
            set
            {
                zoom = value;
                zoomMode = MpsZoomMode.MPSCustomZoom;
                OnZoomChanged();
            }
        }

        public MpsZoomMode ZoomMode
        {
            get => zoomMode;
            set
            {
                zoomMode = value;
                OnZoomChanged();
            }
        }

        /// <summary>The step of ZoomIn and ZoomOut, in percent.</summary>
        public double ZoomStep { get; set; } = 20;

        public int ScrollOffsetX => scrollX;
        public int ScrollOffsetY => scrollY;

        private double ViewScale
        {
            get
            {
                int width = docProps.Width, height = docProps.Height;
                if (width <= 0 || height <= 0 || ClientSize.Width <= 0 || ClientSize.Height <= 0) return zoom;
                double toWidth = (double)ClientSize.Width / width, toHeight = (double)ClientSize.Height / height;
                switch (zoomMode)
                {
                    case MpsZoomMode.MPSBestFit: return Math.Min(toWidth, toHeight);
                    case MpsZoomMode.MPSFitToWidth: return toWidth;
                    case MpsZoomMode.MPSFitToHeight: return toHeight;
                    default: return zoom;
                }
            }
        }

        public void ZoomIn() => Zoom = ViewScale * (1 + ZoomStep / 100);
        public void ZoomOut() => Zoom = ViewScale / (1 + ZoomStep / 100);

        /// <summary>Shows the rectangle (document pixels) as large as the client area allows, at its top left.</summary>
        public void ZoomToRectangle(int Left, int Top, int Width, int Height)
        {
            if (Width <= 0 || Height <= 0) return;
            Zoom = Math.Min((double)ClientSize.Width / Width, (double)ClientSize.Height / Height);
            ScrollTo((int)(Left * ViewScale), (int)(Top * ViewScale));
        }

        /// <summary>Scrolls as little as needed to bring the rectangle (document pixels) and a border around it into view.</summary>
        public void MakeRectangleVisible(int Left, int Top, int Width, int Height, int MinBorderDistance)
        {
            double scale = ViewScale;
            int left = (int)(Left * scale) - MinBorderDistance, top = (int)(Top * scale) - MinBorderDistance;
            int right = (int)((Left + Width) * scale) + MinBorderDistance, bottom = (int)((Top + Height) * scale) + MinBorderDistance;
            int x = scrollX, y = scrollY;
            if (right > x + ClientSize.Width) x = right - ClientSize.Width;
            if (left < x) x = left;
            if (bottom > y + ClientSize.Height) y = bottom - ClientSize.Height;
            if (top < y) y = top;
            ScrollTo(x, y);
        }

        public void ScrollTo(int XOffset, int YOffset)
        {
            XOffset = Math.Max(0, XOffset);
            YOffset = Math.Max(0, YOffset);
            if (XOffset == scrollX && YOffset == scrollY) return;
            scrollX = XOffset;
            scrollY = YOffset;
            Invalidate();
            OffsetChanged?.Invoke(this, new _IMpsViewerEvents_OffsetChangedEvent(scrollX, scrollY));
        }

        /// <summary>Converts a client point to document pixels, in place.</summary>
        public void Client2Doc(ref int x, ref int y)
        {
            double scale = ViewScale;
            x = (int)Math.Floor((x + scrollX) / scale);
            y = (int)Math.Floor((y + scrollY) / scale);
        }

        /// <summary>Converts a document point to client pixels, in place.</summary>
        public void Doc2Client(ref int x, ref int y)
        {
            double scale = ViewScale;
            x = (int)Math.Round(x * scale) - scrollX;
            y = (int)Math.Round(y * scale) - scrollY;
        }

        /// <summary>The index of the topmost visible zone at the document point, or -1.</summary>
        public int GetZoneAt(int x, int y) => zones.IndexAt(x, y);

        /// <summary>The index of the annotation whose icon covers the document point, or -1.</summary>
        public int GetAnnotationAt(int x, int y)
        {
            if (!annotationsVisible) return -1;
            int size = (int)Math.Ceiling(AnnotationIconSize / ViewScale);
            for (int i = annotations.List.Count - 1; i >= 0; i--)
            {
                var a = annotations.List[i];
                if (a.Visible && x >= a.Left && y >= a.Top && x < a.Left + size && y < a.Top + size) return i;
            }
            return -1;
        }

        /// <summary>The icon drawn for annotations; the handle is of a Windows icon, which cannot be read here.</summary>
        public void SetCustomAnnotationIcon(int hCustomIcon)
        {
        }

        /// <summary>Removes the document, its zones and its annotations.</summary>
        /// <summary>Shows a page of a document: the image of its source file at the page's place in it.</summary>
        public void ShowPageImage(Galtarix.Cascade.XDoc.CscXDocument xdoc, int pageIndex)
        {
            var page = xdoc.CDoc.Pages.ItemByIndex(pageIndex);
            document = page.GetImage();
            displayPage = page.PageIndexInSourceFile;
            LoadPage();
        }

        /// <summary>Shows a page of a document in black and white where the document gives it so (else as it is), and gives the image shown.</summary>
        public Galtarix.Cascade.XDoc.ICscImage ShowBitonalPageImage(Galtarix.Cascade.XDoc.CscXDocument xdoc, int pageIndex, Galtarix.Cascade.XDoc.ICscColorConversion conversion)
        {
            var page = xdoc.CDoc.Pages.ItemByIndex(pageIndex);
            var image = page.GetBitonalImage(conversion) ?? page.GetImage();
            document = image;
            displayPage = page.PageIndexInSourceFile;
            LoadPage();
            return image;
        }

        public void Clear()
        {
            zones.Clear();
            annotations.Clear();
            Document = null;
        }

        private void LoadPage()
        {
            pageBitmap?.Dispose();
            pageBitmap = null;
            var image = document as ICscImage;
            if (image != null)
            {
                // An image is one page: its own pixels (a page's image, or one changed in memory) are shown, taken
                // as a GDI bitmap of it and handed back. An image without pixels is shown as nothing.
                try
                {
                    IntPtr handle = image.GetHbitmap();
                    try
                    {
                        pageBitmap = Image.FromHbitmap(handle);
                    }
                    finally
                    {
                        image.DeleteHbitmap(handle);
                    }
                }
                catch (InvalidOperationException)
                {
                }
            }
            Redraw();
        }

        private void OnZoomChanged()
        {
            Invalidate();
            ZoomChanged?.Invoke(this, EventArgs.Empty);
        }

        private void Redraw()
        {
            if (!bulkUpdate) Invalidate();
        }

        private Rectangle ToClient(int left, int top, int width, int height)
        {
            double scale = ViewScale;
            return new Rectangle((int)Math.Round(left * scale) - scrollX, (int)Math.Round(top * scale) - scrollY,
                (int)Math.Round(width * scale), (int)Math.Round(height * scale));
        }

        private static Color FromOle(uint color) => Color.FromArgb((int)(color & 0xFF), (int)((color >> 8) & 0xFF), (int)((color >> 16) & 0xFF));

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            if (docProps.Width > 0 && docProps.Height > 0)
            {
                var page = ToClient(0, 0, docProps.Width, docProps.Height);
                g.FillRectangle(Brushes.White, page);
                if (pageBitmap != null) g.DrawImage(pageBitmap, page);
            }
            foreach (var zone in zones.List)
            {
                if (!zone.Visible) continue;
                var r = ToClient(zone.Left, zone.Top, zone.Width, zone.Height);
                if (!zone.Transparent)
                    using (var fill = new SolidBrush(Color.FromArgb(96, FromOle(zone.BackgroundColor)))) g.FillRectangle(fill, r);
                if (zone.BorderVisible && zone.BorderStyle != MpsBorderStyle.MPS_BORDERTYPE_NONE)
                    using (var pen = new Pen(FromOle(zone.BorderColor), Math.Max(1, zone.BorderWidth)))
                    {
                        pen.DashStyle = zone.BorderStyle == MpsBorderStyle.Mps_BS_Dashed ? DashStyle.Dash
                            : zone.BorderStyle == MpsBorderStyle.Mps_BS_Dotted ? DashStyle.Dot : DashStyle.Solid;
                        g.DrawRectangle(pen, r);
                    }
                if (zone.Selected)
                {
                    g.DrawRectangle(Pens.Blue, r.Left - 1, r.Top - 1, r.Width + 2, r.Height + 2);
                    g.FillRectangle(Brushes.Blue, r.Right - HandleSize / 2, r.Bottom - HandleSize / 2, HandleSize, HandleSize);
                }
                if (zone.Text.Length > 0)
                {
                    var size = g.MeasureString(zone.Text, Font);
                    var at = showLabelBelow ? new PointF(r.Left, r.Bottom + 1) : new PointF(r.Left, r.Top - size.Height - 1);
                    using (var back = new SolidBrush(FromOle(zone.TextBackColor))) g.FillRectangle(back, at.X, at.Y, size.Width, size.Height);
                    g.DrawString(zone.Text, Font, Brushes.Black, at);
                }
            }
            if (annotationsVisible)
                foreach (var a in annotations.List)
                {
                    if (!a.Visible) continue;
                    var r = ToClient(a.Left, a.Top, 0, 0);
                    r.Size = new Size(AnnotationIconSize, AnnotationIconSize);
                    g.FillRectangle(Brushes.LightYellow, r);
                    g.DrawRectangle(a.Selected ? Pens.Blue : Pens.DarkGoldenrod, r);
                }
            if (drag == Drag.Insert || drag == Drag.Rubberband)
                using (var pen = new Pen(Color.Black) { DashStyle = DashStyle.Dot })
                {
                    var r = DragRectangle;
                    g.DrawRectangle(pen, ToClient(r.Left, r.Top, r.Width, r.Height));
                }
        }

        private Rectangle DragRectangle => Rectangle.FromLTRB(Math.Min(dragStart.X, dragNow.X), Math.Min(dragStart.Y, dragNow.Y),
            Math.Max(dragStart.X, dragNow.X), Math.Max(dragStart.Y, dragNow.Y));

        private Point ToDoc(Point client)
        {
            int x = client.X, y = client.Y;
            Client2Doc(ref x, ref y);
            return new Point(x, y);
        }

        private static short ButtonOf(MouseButtons button) =>
            (short)((button & MouseButtons.Left) != 0 ? 1 : (button & MouseButtons.Right) != 0 ? 2 : (button & MouseButtons.Middle) != 0 ? 4 : 0);

        private static short ShiftOf(Keys modifiers) =>
            (short)(((modifiers & Keys.Shift) != 0 ? 1 : 0) | ((modifiers & Keys.Control) != 0 ? 2 : 0) | ((modifiers & Keys.Alt) != 0 ? 4 : 0));

        /// <summary>Runs an event raise as a user action.</summary>
        private void AsUser(Action raise)
        {
            UserAction = true;
            try { raise(); }
            finally { UserAction = false; }
        }

        private bool SelectZone(int index, bool selected)
        {
            var zone = zones.List[index];
            if (zone.Selected == selected) return true;
            var e = new _IMpsViewerEvents_ZoneSelectionChangedEvent(index, selected, false);
            AsUser(() => ZoneSelectionChanged?.Invoke(this, e));
            if (e.bCancel) return false;
            zone.Selected = selected;
            return true;
        }

        private bool SelectAnnotation(int index, bool selected)
        {
            var annotation = annotations.List[index];
            if (annotation.Selected == selected) return true;
            var e = new _IMpsViewerEvents_AnnotationSelectionChangedEvent(index, selected, false);
            AsUser(() => AnnotationSelectionChanged?.Invoke(this, e));
            if (e.bCancel) return false;
            annotation.Selected = selected;
            return true;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            bool shift = (ModifierKeys & Keys.Shift) != 0, multi = shift || (ModifierKeys & Keys.Control) != 0;
            var down = new _IMpsViewerEvents_MouseDownEvent(ButtonOf(e.Button), e.X, e.Y, shift, false);
            AsUser(() => MouseDownEvent?.Invoke(this, down));
            if (down.bHandled || e.Button != MouseButtons.Left) return;

            var at = ToDoc(e.Location);
            dragStart = dragNow = at;
            int annotation = GetAnnotationAt(at.X, at.Y);
            int zone = GetZoneAt(at.X, at.Y);
            if (annotation >= 0 && AllowAnnotationSelection)
            {
                if (!multi || DisallowAnnotationMultiSelect)
                    for (int i = 0; i < annotations.List.Count; i++) if (i != annotation) SelectAnnotation(i, false);
                if (SelectAnnotation(annotation, true) && AllowAnnotationMove && !annotations.List[annotation].Locked)
                    Begin(Drag.MoveAnnotation, annotation, new Rectangle(annotations.List[annotation].Left, annotations.List[annotation].Top, 0, 0));
            }
            else if (AllowAnnotationInsert)
            {
                annotations.Add(at.X, at.Y, string.Empty, string.Empty, string.Empty);
                var args = new _IMpsViewerEvents_AnnotationAddedEvent(annotations.List.Count - 1, false);
                AsUser(() => AnnotationAdded?.Invoke(this, args));
                if (args.bCancel) annotations.Remove(annotations.List.Count - 1);
            }
            else if (PanMode)
            {
                dragStart = e.Location;
                Begin(Drag.Pan, -1, new Rectangle(scrollX, scrollY, 0, 0));
            }
            else if (zone >= 0 && AllowSelection)
            {
                var z = zones.List[zone];
                if (!multi)
                    for (int i = 0; i < zones.List.Count; i++) if (i != zone) SelectZone(i, false);
                if (!SelectZone(zone, shift ? !z.Selected : true) || !z.Selected || z.Locked) return;
                var corner = ToClient(z.Left + z.Width, z.Top + z.Height, 0, 0).Location;
                if (AllowResize && Math.Abs(e.X - corner.X) <= HandleSize && Math.Abs(e.Y - corner.Y) <= HandleSize)
                    Begin(Drag.Resize, zone, new Rectangle(z.Left, z.Top, z.Width, z.Height));
                else if (AllowMove)
                    Begin(Drag.Move, zone, new Rectangle(z.Left, z.Top, z.Width, z.Height));
            }
            else if (RubberbandMode && AllowSelection)
                Begin(Drag.Rubberband, -1, Rectangle.Empty);
            else if (AllowInsert)
                Begin(Drag.Insert, -1, Rectangle.Empty);
            else if (AllowSelection && !multi)
                for (int i = 0; i < zones.List.Count; i++) SelectZone(i, false);
        }

        private void Begin(Drag kind, int index, Rectangle original)
        {
            drag = kind;
            dragIndex = index;
            dragOriginal = original;
            Capture = true;
        }

        private MpsToolType ToolOf(Drag kind) =>
            kind == Drag.Insert ? MpsToolType.Mps_TT_Insert : kind == Drag.Resize ? MpsToolType.Mps_TT_Resize
            : kind == Drag.Move || kind == Drag.MoveAnnotation ? MpsToolType.Mps_TT_Move
            : kind == Drag.Rubberband ? MpsToolType.Mps_TT_InvertSelection : MpsToolType.Mps_TT_None;

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            var at = ToDoc(e.Location);
            var move = new _IMpsViewerEvents_MouseMoveEvent(GetZoneAt(at.X, at.Y), GetAnnotationAt(at.X, at.Y), e.X, e.Y, ToolOf(drag), false);
            AsUser(() => MouseMoveEvent?.Invoke(this, move));
            if (move.bHandled || drag == Drag.None) return;
            if (drag == Drag.Pan)
            {
                ScrollTo(dragOriginal.X - (e.X - dragStart.X), dragOriginal.Y - (e.Y - dragStart.Y));
                return;
            }
            dragNow = at;
            int dx = at.X - dragStart.X, dy = at.Y - dragStart.Y;
            if (drag == Drag.Move)
            {
                var zone = zones.List[dragIndex];
                zone.Left = dragOriginal.X + dx;
                zone.Top = dragOriginal.Y + dy;
            }
            else if (drag == Drag.Resize)
            {
                var zone = zones.List[dragIndex];
                zone.Width = Math.Max(1, dragOriginal.Width + dx);
                zone.Height = Math.Max(1, dragOriginal.Height + dy);
            }
            else if (drag == Drag.MoveAnnotation)
            {
                var annotation = annotations.List[dragIndex];
                annotation.Left = dragOriginal.X + dx;
                annotation.Top = dragOriginal.Y + dy;
            }
            else Invalidate();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            var kind = drag;
            drag = Drag.None;
            Capture = false;
            bool moved = dragNow != dragStart;
            if (kind == Drag.Insert && DragRectangle.Width > 1 && DragRectangle.Height > 1)
            {
                var r = DragRectangle;
                zones.Append(r.Left, r.Top, r.Width, r.Height, string.Empty);
                int index = zones.List.Count - 1;
                var added = new _IMpsViewerEvents_ZoneAddedEvent(index, false);
                AsUser(() => ZoneAdded?.Invoke(this, added));
                if (added.bCancel && index < zones.List.Count) zones.Remove(index);
            }
            else if (kind == Drag.Rubberband)
            {
                var r = DragRectangle;
                for (int i = 0; i < zones.List.Count; i++)
                {
                    var z = zones.List[i];
                    if (z.Visible && r.Contains(new Rectangle(z.Left, z.Top, z.Width, z.Height))) SelectZone(i, true);
                }
                AsUser(() => SelectionChanged?.Invoke(this, EventArgs.Empty));
                Invalidate();
            }
            else if ((kind == Drag.Move || kind == Drag.Resize) && moved)
            {
                var zone = zones.List[dragIndex];
                bool cancel = false;
                if (kind == Drag.Move)
                {
                    var args = new _IMpsViewerEvents_ZoneMovedEvent(dragIndex, false);
                    AsUser(() => ZoneMoved?.Invoke(this, args));
                    cancel = args.bCancel;
                }
                else
                {
                    var args = new _IMpsViewerEvents_ZoneResizedEvent(dragIndex, false);
                    AsUser(() => ZoneResized?.Invoke(this, args));
                    cancel = args.bCancel;
                }
                if (cancel)
                {
                    zone.Left = dragOriginal.X; zone.Top = dragOriginal.Y;
                    zone.Width = dragOriginal.Width; zone.Height = dragOriginal.Height;
                }
                else if (kind == Drag.Move) AsUser(() => SelectedZonesMoved?.Invoke(this, EventArgs.Empty));
            }
            else if (kind == Drag.MoveAnnotation && moved)
            {
                var args = new _IMpsViewerEvents_AnnotationMovedEvent(dragIndex, false);
                AsUser(() => AnnotationMoved?.Invoke(this, args));
                if (args.bCancel)
                {
                    annotations.List[dragIndex].Left = dragOriginal.X;
                    annotations.List[dragIndex].Top = dragOriginal.Y;
                }
            }
            var up = new _IMpsViewerEvents_MouseUpEvent(ButtonOf(e.Button), e.X, e.Y, false);
            AsUser(() => MouseUpEvent?.Invoke(this, up));
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            var args = new _IMpsViewerEvents_MouseDoubleClickEvent(ButtonOf(e.Button), e.X, e.Y, (ModifierKeys & Keys.Shift) != 0, false);
            AsUser(() => MouseDoubleClickEvent?.Invoke(this, args));
            if (args.bHandled) return;
            var at = ToDoc(e.Location);
            int annotation = GetAnnotationAt(at.X, at.Y);
            if (annotation >= 0)
            {
                var opened = new _IMpsViewerEvents_AnnotationOpenedEvent(annotation, false);
                AsUser(() => AnnotationOpened?.Invoke(this, opened));
            }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if ((ModifierKeys & Keys.Control) != 0)
            {
                if (!AllowZoom) return;
                AsUser(() => { if (e.Delta > 0) ZoomIn(); else ZoomOut(); });
            }
            else AsUser(() => ScrollTo(scrollX, scrollY - e.Delta));
        }

        protected override void OnMouseEnter(EventArgs e)
        {
            base.OnMouseEnter(e);
            var at = PointToClient(MousePosition);
            var args = new _IMpsViewerEvents_MouseEnterEvent(at.X, at.Y, false);
            AsUser(() => MouseEnterEvent?.Invoke(this, args));
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            var args = new _IMpsViewerEvents_MouseLeaveEvent(false);
            AsUser(() => MouseLeaveEvent?.Invoke(this, args));
        }

        protected override void OnMouseHover(EventArgs e)
        {
            base.OnMouseHover(e);
            var args = new _IMpsViewerEvents_MouseHoverEvent(false);
            AsUser(() => MouseHoverEvent?.Invoke(this, args));
        }

        protected override bool IsInputKey(Keys keyData) => true;

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            var args = new _IMpsViewerEvents_KeyDownEvent((short)e.KeyCode, ShiftOf(e.Modifiers));
            AsUser(() => KeyDownEvent?.Invoke(this, args));
            if (args.keyCode == (short)Keys.Delete) AsUser(DeleteSelection);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            var args = new _IMpsViewerEvents_KeyPressEvent((short)e.KeyChar);
            AsUser(() => KeyPressEvent?.Invoke(this, args));
        }

        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);
            var args = new _IMpsViewerEvents_KeyUpEvent((short)e.KeyCode, ShiftOf(e.Modifiers));
            AsUser(() => KeyUpEvent?.Invoke(this, args));
        }

        /// <summary>The Delete key removes the selected zones and annotations that the settings allow to delete.</summary>
        private void DeleteSelection()
        {
            for (int i = zones.List.Count - 1; AllowDeletion && i >= 0; i--)
            {
                if (!zones.List[i].Selected || zones.List[i].Locked) continue;
                var args = new _IMpsViewerEvents_ZoneDeletedEvent(i, false);
                ZoneDeleted?.Invoke(this, args);
                if (args.bCancel || i >= zones.List.Count) continue;
                zones.Remove(i);
                ZoneDeleted2?.Invoke(this, new _IMpsViewerEvents_ZoneDeleted2Event(i));
            }
            for (int i = annotations.List.Count - 1; AllowAnnotationDeletion && i >= 0; i--)
            {
                if (!annotations.List[i].Selected || annotations.List[i].Locked) continue;
                var args = new _IMpsViewerEvents_AnnotationDeletedEvent(i, false);
                AnnotationDeleted?.Invoke(this, args);
                if (args.bCancel || i >= annotations.List.Count) continue;
                annotations.Remove(i);
                AnnotationDeleted2?.Invoke(this, new _IMpsViewerEvents_AnnotationDeleted2Event(i));
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                pageBitmap?.Dispose();
                toolTip.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
