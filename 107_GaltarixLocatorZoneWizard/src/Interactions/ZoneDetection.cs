/*
 * Detects form fields on one page. It OCRs the reference and sample documents, passes their
 * bitonal page images to a CscFieldDetection tool and turns each detected field into a Zone in the
 * Detected state. DetectZones stores the data source in a field that the other steps read, so
 * EnsureOcrHasBeenPerformed needs a data source set first, either by DetectZones or by
 * SetDataSource. During tool setup, LAST_PAGE_INDEX means each document's own last page.
 */
using Galtarix.Cascade.Forms;
using Galtarix.Locator.ZoneWizard.DataSource;
using Galtarix.Locator.ZoneWizard.Interfaces;
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.Locator.ZoneWizard.Interactions
{
    public class ZoneDetection : IZoneDetection
    {
        private IZoneWizardDataSource _zoneWizardDataSource;
        public const int LAST_PAGE_INDEX = -1;

        public const int FIRST_NUMERIC_PAGE_INDEX = 0;

        public IEnumerable<Zone> DetectZones(int pageIndex, IZoneWizardDataSource dataSource)
        {
            _zoneWizardDataSource = dataSource;
            EnsureOcrHasBeenPerformed(pageIndex);

            var cscFieldDetectionTool = SetupFieldDetection(pageIndex);

            cscFieldDetectionTool.DetectFields();
            return GetDetectedZones(pageIndex, cscFieldDetectionTool);

        }

        public void SetDataSource(IZoneWizardDataSource dataSource)
        {
            _zoneWizardDataSource = dataSource;
        }

        public void EnsureOcrHasBeenPerformed(int pageIndex)
        {
            _zoneWizardDataSource.ReferenceDocument.RunOcr(pageIndex);
            // Samples that lack this page are skipped. With LAST_PAGE_INDEX (-1), the test
            // PageCount > -1 lets every sample through.
            foreach (var sample in _zoneWizardDataSource.SampleDocuments.Where(x => (x.PageCount > pageIndex)))
            {
                sample.RunOcr(pageIndex);
            }
        }

        private CscFieldDetection SetupFieldDetection(int pageIndex)
        {
            var cscFieldDetectionTool = new CscFieldDetectionClass();
            // For a last-page request, the OCR page index becomes 0 rather than -1, while the
            // image indices below are worked out per document.
            cscFieldDetectionTool.OCRPageIndex = pageIndex == LAST_PAGE_INDEX ? FIRST_NUMERIC_PAGE_INDEX : pageIndex;
            // Example: for pageIndex -1 and a reference with 4 pages, the reference image is page
            // 3.
            var referencePageIndex = pageIndex == LAST_PAGE_INDEX ? _zoneWizardDataSource.ReferenceDocument.PageCount - 1 : pageIndex;
            cscFieldDetectionTool.SetReferenceImage(_zoneWizardDataSource.ReferenceDocument.GetBitonalImage(referencePageIndex), _zoneWizardDataSource.ReferenceDocument.XDocumentFilename);

            foreach (var sampleDocument in _zoneWizardDataSource.SampleDocuments)
            {
                // Each sample resolves -1 against its own page count. For a fixed index, samples
                // with too few pages are left out; for example, index 2 skips a 2-page sample
                // because 2 < 2 is false.
                var samplePageIndex = pageIndex == LAST_PAGE_INDEX ? sampleDocument.PageCount - 1 : pageIndex;
                if (samplePageIndex < sampleDocument.PageCount)
                {
                    cscFieldDetectionTool.AddSampleImage(sampleDocument.GetBitonalImage(samplePageIndex), sampleDocument.XDocumentFilename);
                }
            }
            return cscFieldDetectionTool;
        }

        public IEnumerable<Zone> GetDetectedZones(int pageIndex, ICscFieldDetection fieldDetection)
        {
            // The iterator is lazy. Fields are read from the tool only when the caller enumerates,
            // and each enumeration builds new Zone objects.
            for (var i = 0; i < fieldDetection.FieldCount; i++)
            {
                var field = fieldDetection.GetField(i);
                // OriginalCoordinates keeps the detected rectangle, so ApplyMargin always starts
                // from it rather than from the current, possibly resized bounds.
                var zone = new Zone
                {
                    Left = field.Left,
                    Top = field.Top,
                    Width = field.Width,
                    Height = field.Height,
                    ZoneType = ConvertToWizardZoneType(field),
                    PageIndex = pageIndex,
                    OriginalCoordinates = new System.Windows.Rect(field.Left, field.Top, field.Width, field.Height)

                };
                ZoneManipulation.MakeZoneDetected(zone);
                // The label defaults to the enum name of the zone type, such as Omr or Text.
                zone.Label = zone.ZoneType.ToString();
                yield return zone;
            }
        }

        private static ZoneType ConvertToWizardZoneType(CscFieldInfo field)
        {
            // Only OMR fields map to Omr; every other field type becomes Text.
            return field.FieldType == CscFieldType.CSC_FIELD_TYPE_OMRFIELD ? ZoneType.Omr : ZoneType.Text;
        }
    }
}
