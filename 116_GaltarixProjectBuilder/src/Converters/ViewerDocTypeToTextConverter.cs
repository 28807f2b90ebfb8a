/*
 * Gives the short type label for the document that owns the viewer's current page. XDocuments get
 * a localized "Text", PDFs get the PDF extension name, and images get the TIFF, JPEG or PNG name
 * chosen by the page's image file extension.
 */
using System;
using System.Globalization;
using System.IO;
using System.Resources;
using System.Windows;
using System.Windows.Data;
using Galtarix.Transformation.Interfaces;
using Galtarix.Transformation.Shared.FileExtensions;

using Galtarix.Transformation.Shared;

namespace Galtarix.ProjectBuilder.Converters
{
  public class ViewerDocTypeToTextConverter : IValueConverter
  {
    #region IValueConverter Members
    public object Convert(object value, Type targetType, Object parameter, CultureInfo culture)
    {
      IPageInfo currPageInfo = value as IPageInfo;
      // A value that is not a page, a page without an owner document, and any other document type
      // all produce an empty string.
      if (currPageInfo != null)
      {
        IDocument currDoc = currPageInfo.OwnerDocument;
        if (currDoc != null)
        {
            switch (currDoc.DocType)
            {
                case DocumentType.XDocument:
                    {
                        return ViewerDocTypeToTextConverter_lng.Text;
                    }
                case DocumentType.Pdf:
                    {
                        return FileExtension.Pdf.Name;
                    }
                case DocumentType.Image:
                    {
                        // Image pages are labelled by the extension of RelativeImageFilename,
                        // tested against the TIFF, JPEG and PNG extension sets in that order. An
                        // empty file name or any other extension breaks out to the empty result.
                        if (!string.IsNullOrEmpty(currPageInfo.RelativeImageFilename))
                        {
                            string fileExt = Path.GetExtension(currPageInfo.RelativeImageFilename);
                            if (FileExtension.Tiff.Contains(fileExt))
                            {
                                return FileExtension.Tiff.Name;
                            }
                            else if (FileExtension.Jpeg.Contains(fileExt))
                            {
                                return FileExtension.Jpeg.Name;
                            }
                            else if (FileExtension.Png.Contains(fileExt))
                            {
                                return FileExtension.Png.Name;
                            }
                        }
                        break;
                    }
            }
        }
      }

      return string.Empty;
    }

    public object ConvertBack(object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
    {
      // ConvertBack returns null rather than throwing, unlike the other converters here.
      return null;
    }
    #endregion
  }
}
