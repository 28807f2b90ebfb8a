// Stand-in for WPF's PresentationCore under Mono (see PresentationCore.csproj): the image type that the document
// set's pages name (IPageInfo.PageThumbnail), so that the page types load. WPF does not run here: no image is made.
namespace System.Windows.Media.Imaging
{
    public abstract class BitmapSource
    {
    }
}
