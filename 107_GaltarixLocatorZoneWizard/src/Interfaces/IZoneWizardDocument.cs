using Galtarix.Cascade.Forms;
using Galtarix.Cascade.Image;
using Galtarix.Locator.Viewer;

namespace Galtarix.Locator.ZoneWizard.Interfaces
{
    /// <summary>
    /// Interface for an IKmmDocument, note: do not cast an instance of this interface to an IKmmDocument.
    /// </summary>
    public interface IZoneWizardDocument
    {
        /// <summary>
        /// Get the bitonal image for a specified page. Attention: the caller should never use dispose on the passed image.
        /// </summary>
        /// <param name="pageIndex">Page index.</param>
        /// <returns>The image for this page.</returns>
        ICscImage GetBitonalImage(int pageIndex);
        
        /// <summary>
        /// Get the current sample document index.
        /// </summary>
        int SampleDocumentIndex { get; }

        /// <summary>
        /// Returns the number of pages.
        /// </summary>
        int PageCount { get; }

        /// <summary>
        /// Get the filepath to the xDocument.
        /// </summary>
        string XDocumentFilename { get; }

        /// <summary>
        /// Get the displayed resolution.
        /// </summary>
        Resolution Resolution { get; }

        /// <summary>
        /// Get if the language is right-to-left.
        /// </summary>
        bool RightToLeft { get; }

        /// <summary>
        /// Run freezone OCR on the full page.
        /// </summary>
        /// <param name="pageIndex">Current page index.</param>
        void RunOcr(int pageIndex);
    }
}
