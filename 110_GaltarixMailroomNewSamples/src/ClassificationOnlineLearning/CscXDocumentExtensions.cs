/*
 * Collects the page texts of a document's first representation for content training. The first
 * page is always taken. Further pages are added when ADS and integrated TDS are both enabled, or
 * when the training type is AllPages. A document without representations yields an empty list.
 */
using System.Collections.Generic;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;

namespace Galtarix.Mailroom.NewSamples.ClassificationOnlineLearning
{
    internal static class CscXDocumentExtensions
    {
        public static List<string> GetTrainingsText(this ICscXDocument xDocument, CscContentTrainingType contentTrainingType, bool adsEnabled, bool useIntegratedTDS)
        {
            var texts = new List<string>();
            if (xDocument.Representations.Count > 0)
            {
                var bCombinedAdapter = false;
                // When both flags are set, contentTrainingType is not consulted.
                if (adsEnabled & useIntegratedTDS)
                {
                    bCombinedAdapter = true;
                }
                else
                {
                    bCombinedAdapter = (contentTrainingType == CscContentTrainingType.AllPages);
                }

                texts.Add(xDocument.Representations.get_ItemByIndex(0).Pages.get_ItemByIndex(0).Text);
                if (bCombinedAdapter == true)
                {
                    // Example: a three-page document with the combined adapter gives three texts;
                    // without it, only the first page's text is returned.
                    for (int i = 1; i < xDocument.Representations.get_ItemByIndex(0).Pages.Count; ++i)
                    {
                        texts.Add(xDocument.Representations.get_ItemByIndex(0).Pages.get_ItemByIndex(i).Text);
                    }
                }
            }
            return texts;
        }
    }
}
