using System;
using System.Collections.Generic;
using System.Drawing;
using Galtarix.Cascade.Extensions.Properties;
using Galtarix.Cascade.Extensions.ProtectedProject;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Cascade.Extensions
{
    /// <summary>
    /// Provides extension members for an XDocument of XDoc.
    /// </summary>
    public static partial class CscXDocExtensions
    {
        /// <summary>
        /// Check whether the xDoc contains images in all of its pages.
        /// </summary>
        /// <param name="xdoc">XDoc</param>
        /// <returns>
        /// True - if all the pages in the xDocument contain images.
        /// False - if any of the pages have an empty image
        /// </returns>
        public static bool XDocHasImagesOnAllPages(this ICscXDocument xdoc)
        {
            // An xDoc with no pages has nothing to check, so the loop never runs and the result is
            // true.
            var xdocPages = xdoc.CDoc.Pages;
            for (var pageNumber = 0; pageNumber < xdocPages.Count; pageNumber++)
            {
                var page = xdocPages[pageNumber];
                // The first page without an image ends the check, so the later pages are not
                // loaded.
                var pageImage = page.GetImage();

                if (pageImage == null)
                    return false;
            }

            return true;
        }

        /// <summary>
        /// Check whether the given XDoc document has an OCR.
        /// One option to check it is by verifying if the Representation has words.
        /// </summary>
        /// <param name="xDoc">xDocument instance</param>
        /// <returns><see cref="bool"/></returns>
        public static bool HasOcr(this ICscXDocument xDoc)
        {
            // Only the first representation is looked at, and its words count as proof of OCR.
            // Without the count check, an xDoc with no representations would fail on the index
            // below.
            if (xDoc.Representations.Count == 0)
            {
                return false;
            }

            return xDoc.Representations[0].Words.Count != 0;
        }

        /// <summary>
        /// Get field names for Xdocument
        /// </summary>
        /// <param name="xDocument"></param>
        /// <returns></returns>
        public static IEnumerable<string> GetFieldnames(this ICscXDocument xDocument)
        {
            // A List keeps the order in which the fields first appear. Contains makes each lookup
            // linear, so the method costs quadratic time in the number of fields.
            List<string> result = new List<string>();

            for (int fieldIndex = 0; fieldIndex < xDocument.Fields.Count; fieldIndex++)
            {
                string fieldName = xDocument.Fields[fieldIndex].Name;

                // Field names can repeat across fields, and each name is returned only once.
                if (!result.Contains(fieldName))
                {
                    result.Add(fieldName);
                }
            }

            return result;
        }
        /// <summary>
        /// Get the image to be displayed if the user has protected the PRODOC using a <c>IScriptHandler</c> (if user doesn't
        /// implement a IScriptHandler, nothing will be protected).
        /// </summary>
        /// <param name="xDocument">The CSC project</param>
        /// <returns>The image</returns>
        public static Galtarix.Cascade.Image.ICscImage GetProtectedDisplayImage(this Galtarix.Cascade.XDoc.ICscXDocument xDocument)
        {
            return GetProtectedImage();
        }

        /// <summary>
        /// Gets the protected image.
        /// </summary>
        /// <returns></returns>
        private static Galtarix.Cascade.Image.ICscImage GetProtectedImage()
        {
            // A new Bitmap and a new converted image are made on every call, so callers never
            // share one instance.
            using (var resourceImage = Resources.protectedFile_icon)
            using (var image = new Bitmap(resourceImage))
            {
                var converter = new BitmapToCscImageConverter();
                return converter.GetCscImageFromBitmap(image);
            }
        }

        /// <summary>
        /// Loads the encrypted.
        /// </summary>
        /// <param name="xDocument">The xDocument</param>
        /// <param name="decryptionSetupFunc">The xDocument event handler.</param>
        /// <param name="xDocFilename">The xDocFilename.</param>
        public static void LoadEncrypted(this CscXDocument xDocument, _ICscXDocumentEvents_OnLoadAcquireDecryptionTokenEventHandler decryptionSetupFunc, string xDocFilename)
        {
            // The handler is attached only for the length of this load. The finally removes it
            // even when Load throws, so it never fires for a later load.
            xDocument.OnLoadAcquireDecryptionToken += decryptionSetupFunc;
            try
            {
                xDocument.Load(xDocFilename);
            }
            finally
            {
                xDocument.OnLoadAcquireDecryptionToken -= decryptionSetupFunc;
            }
        }

        /// <summary>
        /// Saves the encrypted.
        /// </summary>
        /// <param name="xDocument">The xDocument.</param>
        /// <param name="decryptionSetupFunc">The xDocument event handler.</param>
        public static void SaveEncrypted(this CscXDocument xDocument, _ICscXDocumentEvents_OnSaveAcquireDecryptionTokenEventHandler decryptionSetupFunc)
        {
            // The handler is attached only for this save and removed in the finally, even when
            // Save fails.
            xDocument.OnSaveAcquireDecryptionToken += decryptionSetupFunc;
            try
            {
                xDocument.Save();
            }
            finally
            {
                xDocument.OnSaveAcquireDecryptionToken -= decryptionSetupFunc;
            }
        }
    }
}
