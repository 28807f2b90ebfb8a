/*
 * Builds a PageInfo for a page index. It converts that page's bitonal image into an ImageSource
 * through the resolved IImageConverter and adds the document resolution. SwitchToPage only
 * forwards to GetPage.
 */
using Galtarix.Locator.ZoneWizard.DataSource;
using Galtarix.Locator.ZoneWizard.Interfaces;
using System.Windows.Media;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class PageSwitcher
    {
        private readonly IZoneWizardDocument _document;

        public PageSwitcher(IZoneWizardDocument document)
        {
            _document = document;
        }
        public PageInfo SwitchToPage(int nextPageIndex)
        {
            return GetPage(nextPageIndex);
        }

        public PageInfo GetPage(int nextPageIndex)
        {
            ImageSource image;
            // LAST_PAGE_INDEX (-1) stands for the final page: the image is taken from PageCount -
            // 1, but the returned PageInfo keeps -1 as its PageIndex. For example, with 5 pages
            // the image of index 4 is shown.
            if (nextPageIndex == ZoneDetection.LAST_PAGE_INDEX)
            {
                image =
                    IocFactory.Resolve<IImageConverter>()
                        .GetImageSource(_document.GetBitonalImage(_document.PageCount - 1));
            }
            else
            {
                image =
                    IocFactory.Resolve<IImageConverter>()
                        .GetImageSource(_document.GetBitonalImage(nextPageIndex));
            }

            return new PageInfo { Image = image, PageIndex = nextPageIndex, Resolution = _document.Resolution };
        }
    }
}
