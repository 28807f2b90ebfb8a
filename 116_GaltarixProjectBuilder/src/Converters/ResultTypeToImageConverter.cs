/*
 * Maps a classification result type to an icon path, testing the CscResultType flags in a fixed
 * priority order so that the first set flag decides the image. The value returned is a string path
 * under Images\ClassificationResults, not a loaded image.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using Galtarix.Cascade.Project;

namespace Galtarix.ProjectBuilder.Converters
{
    public class ResultTypeToImageConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, Object parameter, CultureInfo culture)
        {
            // The bound value is unboxed directly as a CscResultType.
            CscResultType resType = (CscResultType)value;
            // The branch order matches ResultToTooltipMessageConverter. For example, a result with
            // both csResRedirect and csResYes set gets the reclassify icon and the matching
            // reclassification tooltip.
            if ((resType & CscResultType.csResRedirect) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultReclassify.ico";
            }
            else if ((resType & CscResultType.csResSubRedirect) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultRedirection.ico";
            }
            else if ((resType & CscResultType.csResDefault) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultDefault.ico";
            }
            else if ((resType & CscResultType.csResSubtree) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultSubtree.ico";
            }
            else if ((resType & CscResultType.csResWinsChild) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultChildWins.ico";
            }
            else if ((resType & CscResultType.csResWinsParent) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultParentWins.ico";
            }
            else if ((resType & CscResultType.csResFinal) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultFinalResult.ico";
            }
            else if ((resType & CscResultType.csResLNo) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultLocalNo.ico";
            }
            else if ((resType & CscResultType.csResPNo) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultPropagatedNo.ico";
            }
            else if ((resType & CscResultType.csResYes) > 0)
            {
                return @"\Images\ClassificationResults\ClsResultWeighted.ico";
            }
            else
            {
                // A value with none of the tested bits, such as zero, falls back to the
                // unknown-result icon; for the same value the tooltip converter returns an empty
                // string.
                return @"\Images\ClassificationResults\ClsResultUnknown.ico";
            }
        }

        public object ConvertBack(object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
