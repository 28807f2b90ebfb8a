using System;

namespace Galtarix.Shared.WPF.Classes
{
    /// <summary>
    /// One thumbnail to load: the file and page, what kind of document it is, and the Image
    /// control it goes to (held weakly).
    /// </summary>
    public interface IImageRequest
    {
        string Filename { get; }

        int IndexInFile { get; }

        bool IsPDF { get; }

        bool IsTXT { get; }

        bool IsProtectedDocument { get; set; }

        WeakReference Target { get; }

        int ThumbnailWidth { get; set; }

        int ThumbnailHeight { get; set; }
    }
}
