// Stand-in for the objects that the native viewer control hands out through its ActiveX wrapper (the selection
// zones, the annotations and the document properties of Galtarix.Memphis.Viewer): plain managed lists that
// AxMpsViewer keeps and draws, in the namespace of the viewer's ActiveX wrapper that callers import. Zone and
// annotation positions are in document pixels.
namespace Galtarix.Memphis.AxViewer
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Galtarix.Memphis.Viewer;

    internal sealed class ViewerZone : MpsSelectionZone
    {
        private readonly Action changed;
        private int left, top, width, height;
        private string text = string.Empty;
        private bool selected, visible = true, transparent, borderVisible = true;
        private uint backgroundColor = 0xFFFFFF, borderColor, textBackColor = 0xFFFFFF;
        private int borderWidth = 1;
        private MpsBorderStyle borderStyle;

        internal ViewerZone(Action changed, int left, int top, int width, int height, string text)
        {
            this.changed = changed;
            this.left = left; this.top = top; this.width = width; this.height = height;
            this.text = text ?? string.Empty;
        }

        private void Set<T>(ref T field, T value)
        {
            field = value;
            changed();
        }

        public int Left { get => left; set => Set(ref left, value); }
        public int Top { get => top; set => Set(ref top, value); }
        public int Width { get => width; set => Set(ref width, value); }
        public int Height { get => height; set => Set(ref height, value); }
        public string Text { get => text; set => Set(ref text, value ?? string.Empty); }
        public bool Selected { get => selected; set => Set(ref selected, value); }
        public bool Visible { get => visible; set => Set(ref visible, value); }
        public bool Locked { get; set; }
        public uint BackgroundColor { get => backgroundColor; set => Set(ref backgroundColor, value); }
        public uint BorderColor { get => borderColor; set => Set(ref borderColor, value); }
        public uint TextBackColor { get => textBackColor; set => Set(ref textBackColor, value); }
        public bool BorderVisible { get => borderVisible; set => Set(ref borderVisible, value); }
        public int BorderWidth { get => borderWidth; set => Set(ref borderWidth, value); }
        public MpsBorderStyle BorderStyle { get => borderStyle; set => Set(ref borderStyle, value); }
        public bool Transparent { get => transparent; set => Set(ref transparent, value); }
        public MpsZoneType ZoneType { get; set; }
        public int ForeignId { get; set; }
        public int LongTag { get; set; }
        public string StringTag { get; set; }

        /// <summary>A zone here has no inner zone of its own: its rectangle is already the one shown.</summary>
        public void UpdateFromInnerZone() => changed();

        internal bool Contains(int x, int y) => x >= left && y >= top && x < left + width && y < top + height;
    }

    internal sealed class ViewerZones : MpsSelectionZones
    {
        private readonly List<ViewerZone> zones = new List<ViewerZone>();
        private readonly Action changed;

        internal ViewerZones(Action changed) => this.changed = changed;

        internal IReadOnlyList<ViewerZone> List => zones;

        public MpsSelectionZone this[int Index] => zones[Index];
        public int Count => zones.Count;
        public int SelectedZonesCount => zones.Count(z => z.Selected);
        public int get_SelectedZonesIndex(int SelIndex) => SelectedZonesIndex(SelIndex);

        /// <summary>The index, among all zones, of the SelIndex-th selected zone.</summary>
        public int SelectedZonesIndex(int SelIndex)
        {
            var selected = zones.Select((z, i) => (z, i)).Where(p => p.z.Selected).ToList();
            return selected[SelIndex].i;
        }

        public void Clear()
        {
            zones.Clear();
            changed();
        }

        public void Remove(int Index)
        {
            zones.RemoveAt(Index);
            changed();
        }

        /// <summary>The background colour and border that zones appended from now on start with.</summary>
        public uint DefBackgroundColor { get; set; } = 0xFFFFFF;

        public bool DefBorderVisible { get; set; } = true;

        public MpsSelectionZone Append(int Left, int Top, int Width, int Height, string Text = "")
        {
            var zone = new ViewerZone(changed, Left, Top, Width, Height, Text);
            zone.BackgroundColor = DefBackgroundColor;
            zone.BorderVisible = DefBorderVisible;
            zones.Add(zone);
            changed();
            return zone;
        }

        /// <summary>The zone is the bounding rectangle of the four corners.</summary>
        public MpsSelectionZone Append2(int P1X, int P1Y, int P2X, int P2Y, int P3X, int P3Y, int P4X, int P4Y, MpsZoneDrawMode ZoneDrawMode, string Text)
        {
            int left = Math.Min(Math.Min(P1X, P2X), Math.Min(P3X, P4X));
            int top = Math.Min(Math.Min(P1Y, P2Y), Math.Min(P3Y, P4Y));
            int right = Math.Max(Math.Max(P1X, P2X), Math.Max(P3X, P4X));
            int bottom = Math.Max(Math.Max(P1Y, P2Y), Math.Max(P3Y, P4Y));
            return Append(left, top, right - left, bottom - top, Text);
        }

        public void SelectZone(int Index, bool DeselectPreviousZone = true)
        {
            if (DeselectPreviousZone) zones.ForEach(z => z.Selected = false);
            zones[Index].Selected = true;
        }

        public void DeselectAllZones() => zones.ForEach(z => z.Selected = false);
        public void LockAllZones() => zones.ForEach(z => z.Locked = true);
        public void UnlockAllZones() => zones.ForEach(z => z.Locked = false);

        public void DeleteSelectedZones()
        {
            zones.RemoveAll(z => z.Selected);
            changed();
        }

        internal int IndexAt(int x, int y) => zones.FindLastIndex(z => z.Visible && z.Contains(x, y));
    }

    internal sealed class ViewerAnnotation : MpsAnnotation
    {
        private readonly Action changed;
        private int left, top;
        private bool selected, visible = true;

        internal ViewerAnnotation(Action changed, int left, int top, string text, string author, string timeStamp)
        {
            this.changed = changed;
            this.left = left; this.top = top;
            AnnotationText = text; AnnotationAuthor = author; AnnotationTimeStamp = timeStamp;
        }

        public int Left { get => left; set { left = value; changed(); } }
        public int Top { get => top; set { top = value; changed(); } }
        public string AnnotationText { get; set; }
        public string AnnotationAuthor { get; set; }
        public string AnnotationTimeStamp { get; set; }
        public bool Selected { get => selected; set { selected = value; changed(); } }
        public bool Visible { get => visible; set { visible = value; changed(); } }
        public bool Locked { get; set; }
    }

    internal sealed class ViewerAnnotations : MpsAnnotations
    {
        private readonly List<ViewerAnnotation> annotations = new List<ViewerAnnotation>();
        private readonly Action changed;

        internal ViewerAnnotations(Action changed) => this.changed = changed;

        internal IReadOnlyList<ViewerAnnotation> List => annotations;

        public MpsAnnotation this[int Index] => annotations[Index];
        public int Count => annotations.Count;
        public bool DefVisible { get; set; } = true;
        public int SelectedCount => annotations.Count(a => a.Selected);
        public int get_SelectedIndex(int SelIndex) => SelectedIndex(SelIndex);

        /// <summary>The index, among all annotations, of the SelIndex-th selected annotation.</summary>
        public int SelectedIndex(int SelIndex)
        {
            var selected = annotations.Select((a, i) => (a, i)).Where(p => p.a.Selected).ToList();
            return selected[SelIndex].i;
        }

        public void Clear()
        {
            annotations.Clear();
            changed();
        }

        public void Remove(int Index)
        {
            annotations.RemoveAt(Index);
            changed();
        }

        public MpsAnnotation Add(int Left, int Top, string newVal, string newAuthor, string newTimeStamp)
        {
            var annotation = new ViewerAnnotation(changed, Left, Top, newVal, newAuthor, newTimeStamp) { Visible = DefVisible };
            annotations.Add(annotation);
            changed();
            return annotation;
        }

        public void SelectAnnotation(int Index) => annotations[Index].Selected = true;
        public void DeselectAnnotations() => annotations.ForEach(a => a.Selected = false);
        public void LockAllAnnotations() => annotations.ForEach(a => a.Locked = true);
        public void UnlockAllAnnotations() => annotations.ForEach(a => a.Locked = false);
        public void ShowAllAnnotations() => annotations.ForEach(a => a.Visible = true);
        public void HideAllAnnotations() => annotations.ForEach(a => a.Visible = false);

        public void DeleteSelectedAnnotation()
        {
            annotations.RemoveAll(a => a.Selected);
            changed();
        }
    }

    /// <summary>The properties of the shown document, read from the image that the viewer displays.</summary>
    internal sealed class ViewerDocProps : MpsDocProps
    {
        private readonly AxMpsViewer viewer;

        internal ViewerDocProps(AxMpsViewer viewer) => this.viewer = viewer;

        private Galtarix.Cascade.Image.ICscImage Image => viewer.DocumentImage as Galtarix.Cascade.Image.ICscImage;

        public string Filename => Image?.Filename ?? string.Empty;
        public int Width => Image?.Width ?? 0;
        public int Height => Image?.Height ?? 0;
        public int XRes => (int)Math.Round(Image?.XResolution ?? 0);
        public int YRes => (int)Math.Round(Image?.YResolution ?? 0);

        /// <summary>Drops the shown document, as the viewer's Clear does.</summary>
        public void Clean() => viewer.Document = null;
    }
}
