/*
 * Moves from a page index to the next one and returns that page's image and metadata through
 * OnResult, using a PageSwitcher. CanExecute allows this only when the current index is
 * non-negative and the next index is below the document's page count.
 */
using System;
using Galtarix.Locator.ZoneWizard.DataSource;
using Galtarix.Locator.ZoneWizard.Interfaces;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class NextPageInteraction : IInteraction<int, PageInfo>
    {
        private readonly IZoneWizardDocument _document;

        public NextPageInteraction(IZoneWizardDocument document)
        {
            _document = document;
        }

        public void Execute(int currentIndex)
        {
            // If loading fails, a PageInfo is still produced with the error-state image and the
            // intended index, but Resolution is left unset.
            try
            {
                var pageSwitcher = new PageSwitcher(_document);
                OnResult(pageSwitcher.SwitchToPage(GetNextPageIndex(currentIndex)));
            }
            catch (Exception)
            {
                OnResult(new PageInfo
                {
                    Image = StaticImages.GetErrorStateImage(),
                    PageIndex = GetNextPageIndex(currentIndex)
                });
            }
        }

        public bool CanExecute(int currentPageIndex)
        {
            // Example: with 3 pages, index 1 passes because the next index 2 is below 3, while
            // index 2 fails because the next index is 3. Negative indices such as LAST_PAGE_INDEX
            // (-1) are rejected.
            if (currentPageIndex < 0 || GetNextPageIndex(currentPageIndex) >= _document.PageCount)
            {
                return false;
            }
            return true;
        }

        public event Action<PageInfo> OnResult;

        public int GetNextPageIndex(int currentPageIndex)
        {
            return currentPageIndex + 1;
        }
    }
}
