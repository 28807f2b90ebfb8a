// Stand-in for the maker's managed helper library Galtarix.Memphis.Extensions (extension methods over the OCR
// engine's wrappers), which no file of the suite holds: only the members that callers use.
namespace Galtarix.Memphis.Extensions
{
    using Galtarix.Cascade.XDoc;
    using Galtarix.Memphis.Forms;

    public static class MpsParagraphDetectionParamsExtensions
    {
        /// <summary>The document model's paragraph detection settings with the recognition profile's sensitivities.</summary>
        public static CscParagraphDetectionParams ToCscParagraphDetectionParams(this MpsParagraphDetectionParams paragraphDetectionParams)
        {
            return new CscParagraphDetectionParamsClass
            {
                VerticalSpacingSensitivity = paragraphDetectionParams.VerticalSpacingSensitivity,
                HorizontalSpacingSensitivity = paragraphDetectionParams.HorizontalSpacingSensitivity,
                IndentationSpacingSensitivity = paragraphDetectionParams.IndentationSpacingSensitivity
            };
        }
    }
}
