using Galtarix.Cascade.Forms;
using Galtarix.Cascade.Image;
using Galtarix.Locator.ZoneWizard.Interfaces;
using Galtarix.Locator.Viewer;
using System;

namespace Galtarix.Locator.ZoneWizard
{
  /// <summary>
  /// Represents the data of the XLibrary document being edited.
  /// </summary>
  public class ZoneWizardDocument : IZoneWizardDocument
  {
    /// <summary>
    /// getBitonalImage takes the sample document index and then the page index; runOcr takes a page
    /// index. Neither is checked for null, so a null callback fails at first use.
    /// </summary>
    private readonly Func<int, int, ICscImage> _getBitonalImage;
    private readonly Action<int> _runOcr;

    /// <summary>
    /// Initializes a new instance of the <see cref="ZoneWizardDocument"/> class.
    /// </summary>
    /// <param name="xDocumentFilename">The XDocument Filename.</param>
    /// <param name="sampleDocumentIndex">Index of the sample document.</param>
    /// <param name="pageCount">The page count.</param>
    /// <param name="resolution">The resolution.</param>
    /// <param name="getBitonalImage">A function to get a bitonal image for a specified page.</param>
    /// <param name="runOcr">A function to run OCR on a specific page.</param>
    public ZoneWizardDocument(string xDocumentFilename, int sampleDocumentIndex, int pageCount, Resolution resolution, Func<int, int, ICscImage> getBitonalImage, Action<int> runOcr)
    {
      XDocumentFilename = xDocumentFilename;
      SampleDocumentIndex = sampleDocumentIndex;
      PageCount = pageCount;
      // Every value here is fixed at construction; only RightToLeft can change afterwards.
      Resolution = resolution;
      _getBitonalImage = getBitonalImage;
      _runOcr = runOcr;
    }

    /// <summary>
    /// Gets the bitonal image to be used for zone detection.
    /// </summary>
    /// <param name="pageIndex">Index of the page.</param>
    /// <returns>A bitonal image.</returns>
    public ICscImage GetBitonalImage(int pageIndex)
    {
      // The sample document index is supplied here, so callers pass only the page. Example: page 2
      // of sample 0 calls getBitonalImage(0, 2).
      return _getBitonalImage.Invoke(SampleDocumentIndex, pageIndex);
    }

    /// <summary>
    /// Gets or sets the index of the sample document.
    /// </summary>
    /// <value>The index of the sample document.</value>
    public int SampleDocumentIndex
    {
      get;
      private set;
    }

    /// <summary>
    /// Gets or sets the page count.
    /// </summary>
    /// <value>The page count.</value>
    public int PageCount
    {
      get;
      private set;
    }

    /// <summary>
    /// Gets the XDocument Filename.
    /// </summary>
    public string XDocumentFilename
    {
      get;
      private set;
    }

    /// <summary>
    /// Gets the resolution of the images in points per inch.
    /// </summary>
    public Resolution Resolution
    {
      get;
      private set;
    }

    /// <summary>
    /// Gets or sets a value indicating whether the document is built latin or RTL.
    /// </summary>
    /// <value><c>true</c> if the document is a RTL document; otherwise, <c>false</c>.</value>
    public bool RightToLeft { get; set; }

    /// <summary>
    /// Runs the OCR on the specified page.
    /// </summary>
    /// <param name="pageIndex">Index of the page.</param>
    public void RunOcr(int pageIndex)
    {
      // The callback runs synchronously, and any exception it throws reaches the caller.
      _runOcr(pageIndex);
    }
  }
}
