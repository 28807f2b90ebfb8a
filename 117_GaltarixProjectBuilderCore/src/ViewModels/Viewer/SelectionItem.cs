namespace Galtarix.ProjectBuilder.Core.ViewModels.Viewer
{
    using System.Windows.Media;

    /// <summary>
    /// A rectangle that the viewer highlights on the page shown (a field, an alternative, a word, a
    /// table row, column or cell), with its colours, border and text.
    /// </summary>
    public class SelectionItem
    {
        /// <summary>The index the highlight stands for (an alternative, a row, ...), as the viewer's selected index names it.</summary>
        public int Index { get; set; }

        public int Left { get; set; }

        public int Top { get; set; }

        public int Width { get; set; }

        public int Height { get; set; }

        public Color Color { get; set; }

        /// <summary>The colour while the highlight is the selected one.</summary>
        public Color SelectedColor { get; set; }

        public Color BorderColor { get; set; }

        public int BorderWidth { get; set; }

        public bool IsTransparent { get; set; }

        public bool IsBorderVisible { get; set; } = true;

        public string Text { get; set; }

        public bool IsTextVisible { get; set; }

        /// <summary>Any text kept with the highlight (the word it covers).</summary>
        public string StringTag { get; set; }

        /// <summary>Drawn so that it stands out against highlights beside it (alternating table rows).</summary>
        public bool IsContrasted { get; set; }

        public static SelectionItem Create(int index, int left, int top, int width, int height, bool isTextVisible, string text, bool isContrasted)
        {
            return new SelectionItem
            {
                Index = index,
                Left = left,
                Top = top,
                Width = width,
                Height = height,
                IsTextVisible = isTextVisible,
                Text = text,
                IsContrasted = isContrasted
            };
        }
    }
}
