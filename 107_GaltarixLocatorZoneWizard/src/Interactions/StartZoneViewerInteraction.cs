/*
 * Builds the first view of the document and hands it to OnResult subscribers. That view holds page
 * 0 with the page count and resolution.
 */
using Galtarix.Locator.ZoneWizard.Interfaces;
using Galtarix.Transformation.UI;
using System;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class StartZoneViewerInteraction : IInteraction<StartInfo>
    {
        private readonly IZoneWizardDocument _document;

        public StartZoneViewerInteraction(IZoneWizardDocument document)
        {
            _document = document;
        }

        public void Execute()
        {
            // With no subscriber, nothing is built, so the image conversion is skipped entirely.
            if (OnResult == null)
            {
                return;
            }
            var switchInfo = CreateStartInfo();
            OnResult(switchInfo);
        }

        public StartInfo CreateStartInfo()
        {
            System.Windows.Media.ImageSource image;

            // Resolving the converter, fetching page 0 and converting it all share one try, so a
            // failure in any of them yields the error image.
            try
            {
                image = IocFactory.Resolve<IImageConverter>().GetImageSource(_document.GetBitonalImage(0));
            }
            catch (Exception)
            {
                image = StaticImages.GetErrorStateImage();
            }

            // The same image goes into both PageInfo.Image and StartInfo.Image.
            return new StartInfo
            {
                PageCount = _document.PageCount,
                PageInfo = new PageInfo
                {
                    Image = image,
                    PageIndex = 0,
                    Resolution = _document.Resolution
                },
                Image = image
            };
        }

        public bool CanExecute()
        {
            return true;
        }

        public event Action<StartInfo> OnResult;
    }
}
