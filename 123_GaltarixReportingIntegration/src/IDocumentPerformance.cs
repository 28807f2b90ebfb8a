/*
 * Per-document effort counters: time spent, key strokes, and time in OCR, extraction and
 * classification.
 */
namespace Galtarix.Reporting.Integration
{
    public interface IDocumentPerformance
    {
        int TimeSpent { get; set; }
        int KeyStrokes { get; set; }
        int TimeInOcr { get; set; }
        int TimeInExtraction { get; set; }
        int TimeInClassification { get; set; }
    }
}
