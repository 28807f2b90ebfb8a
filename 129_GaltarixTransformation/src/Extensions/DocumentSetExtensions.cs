/*
 * Reports whether every page of the XDoc's CDoc has an image, stopping at the first page whose
 * GetImage returns null.
 */
using System;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation.Extensions
{
    public static class DocumentSetExtensions
    {
        public static Boolean XDocHasImagesOnAllPages(this ICscXDocument xdoc)
        {
            // A document with zero pages skips the loop and counts as true.
            for (Int32 i = 0; i < xdoc.CDoc.Pages.Count; i++)
            {
                if (xdoc.CDoc.Pages[i].GetImage() == null) return false;
            }
            return true;
        }
    }
}
