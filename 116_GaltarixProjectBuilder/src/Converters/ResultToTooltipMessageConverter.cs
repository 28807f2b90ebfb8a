/*
 * Builds the tooltip text for a classification result from its ResultType flags and its
 * confidence. The flags are tested in a fixed priority order, and only the first set flag picks
 * the message from the localized ResultToTooltipMessageConverter_lng strings. The order matches
 * ResultTypeToImageConverter, so the tooltip and the icon describe the same flag.
 */
using System;
using System.Globalization;
using System.Windows.Data;
using Galtarix.Cascade.Project;
using Galtarix.ProjectBuilder.Core.ViewModels.ClassificationResults;

namespace Galtarix.ProjectBuilder.Converters
{
    public class ResultToTooltipMessageConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, Object parameter, CultureInfo culture)
        {
            // The bound value is the whole ClassificationResultDocumentViewModel rather than just
            // its result type, because the confidence flag is read from it as well.
            ClassificationResultDocumentViewModel result = (ClassificationResultDocumentViewModel)value;
            CscResultType resType = result.ResultType;
            string resultMessage = "";

            // Each test checks one bit. When several bits are set, the earlier branch wins; for
            // example, csResDefault together with csResFinal gives the default-result message.
            if ((resType & CscResultType.csResRedirect) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.A_reclassification_was_made_in_script;
            }
            else if ((resType & CscResultType.csResSubRedirect) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.Classification_result_was_redirected;
            }
            else if ((resType & CscResultType.csResDefault) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.This_is_the_default_classification_result;
            }
            else if ((resType & CscResultType.csResSubtree) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.The_subtree_classification_rule_was_applied_to_this_class;
            }
            else if ((resType & CscResultType.csResWinsChild) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.This_class_was_overrules_by_a_child_class;
            }
            else if ((resType & CscResultType.csResWinsParent) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.This_class_represents_competing_children;
            }
            else if ((resType & CscResultType.csResFinal) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.This_is_the_final_classification_result;
            }
            else if ((resType & CscResultType.csResLNo) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.This_class_was_excluded_because_of_local_instructions;
            }
            else if ((resType & CscResultType.csResPNo) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.This_class_was_excluded_because_of_an_excluded_parent_class;
            }
            else if ((resType & CscResultType.csResYes) > 0)
            {
                resultMessage = ResultToTooltipMessageConverter_lng.Normal_classification_result;
            }
            else
            {
                // With none of the tested flags set, the tooltip is empty and the unconfident
                // suffix is not appended.
                return "";
            }
            if (result.IsClassificationUnconfident)
            {
                // The unconfident text is appended to whichever message was chosen, so it reads as
                // a suffix to that message.
                resultMessage += ResultToTooltipMessageConverter_lng._unconfident_;
            }

            return resultMessage;
        }

        public object ConvertBack(object value, Type targetType, Object parameter, System.Globalization.CultureInfo culture)
        {
            throw new NotImplementedException();
        }
    }
}
