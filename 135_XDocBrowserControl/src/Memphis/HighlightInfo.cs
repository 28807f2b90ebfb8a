namespace Galtarix.Memphis.Utils
{
    /// <summary>
    /// A place on a document page that the viewer highlights: a whole page, or a rectangle (in document pixels)
    /// with its caption.
    /// </summary>
    public class HighlightInfo
    {
        public HighlightInfo(int pageIndex)
        {
            PageIndex = pageIndex;
            WholePage = true;
        }

        public HighlightInfo(int left, int top, int width, int height, string text, int pageIndex)
        {
            Left = left;
            Top = top;
            Width = width;
            Height = height;
            Text = text;
            PageIndex = pageIndex;
        }

        public bool WholePage { get; }

        public int Left { get; }

        public int Top { get; }

        public int Width { get; }

        public int Height { get; }

        public string Text { get; }

        public int PageIndex { get; }
    }
}
