/*
 * Moves the viewer one page back and reports the resulting page through OnResult. If the page
 * switch throws, it reports an error image instead.
 */
using Galtarix.Locator.ZoneWizard.Interfaces;
using System;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class PreviousPageInteraction: IInteraction<int, PageInfo>
    {
        private readonly IZoneWizardDocument _document;

        public PreviousPageInteraction(IZoneWizardDocument document)
        {
            _document = document;
        }
        
        public void Execute(int currentIndex)
        {
            try
            {
                var switcher = new PageSwitcher(_document);
                OnResult(switcher.SwitchToPage(GetPreviousPageIndex(currentIndex)));
            }
            catch (Exception)
            {
                // Any exception still produces a result, so subscribers get the error image
                // together with the index that was targeted.
                OnResult(new PageInfo { Image = StaticImages.GetErrorStateImage(), PageIndex = GetPreviousPageIndex(currentIndex) });
            }
        }

        public bool CanExecute(int currentPageIndex)
        {
            return currentPageIndex != 0;
        }

        public event Action<PageInfo> OnResult;

        public int GetPreviousPageIndex(int currentPageIndex)
        {
            // Index 0 or below wraps to the last page, e.g. 4 when there are 5 pages.
            return currentPageIndex <= 0 ? _document.PageCount - 1 : currentPageIndex - 1;
        }
    }
}
