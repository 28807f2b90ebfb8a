/*
 * Six starting zoom choices numbered 0 to 5, with fit to width at 0, the default value.
 */
namespace Galtarix.Cascade.Project
{
    public enum CscStartingZoomMode
    {
        CSCStartingFitToWidth = 0,
        CSCStartingBestFit = 1,
        CSCStartingZoomToFPTL = 2,
        CSCStartingZoomToFPTR = 3,
        CSCStartingZoomToFPBL = 4,
        CSCStartingZoomToFPBR = 5
    }
}
