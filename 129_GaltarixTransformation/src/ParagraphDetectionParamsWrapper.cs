/*
 * Converts Mps paragraph detection settings into the Csc form once, in the constructor, and
 * exposes them through IParagraphDetectionParams. The on/off flag is kept separately.
 */
using Galtarix.Cascade.XDoc;
using Galtarix.Memphis.Extensions;
using Galtarix.Memphis.Forms;
using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    public class ParagraphDetectionParamsWrapper : IParagraphDetectionParams
    {
        private readonly CscParagraphDetectionParams _paragraphDetectionParams;

        public ParagraphDetectionParamsWrapper(MpsParagraphDetectionParams paragraphDetectionParams, bool useParagraphDetection)
        {
            _paragraphDetectionParams = paragraphDetectionParams.ToCscParagraphDetectionParams();
            IsParagraphDetectionEnabled = useParagraphDetection;
        }

        public bool IsParagraphDetectionEnabled { get; }

        public double VerticalSpacingSensitivity => _paragraphDetectionParams.VerticalSpacingSensitivity;

        public double HorizontalSpacingSensitivity => _paragraphDetectionParams.HorizontalSpacingSensitivity;

        public double IndentationSpacingSensitivity => _paragraphDetectionParams.IndentationSpacingSensitivity;

        public CscParagraphDetectionParams GetParagraphDetectionParams()
        {
            // Returns a fresh object holding copies of the three sensitivities, so edits to it do
            // not reach this wrapper's stored settings.
            return new CscParagraphDetectionParamsClass
            {
                HorizontalSpacingSensitivity = _paragraphDetectionParams.HorizontalSpacingSensitivity,
                IndentationSpacingSensitivity = _paragraphDetectionParams.IndentationSpacingSensitivity,
                VerticalSpacingSensitivity = _paragraphDetectionParams.VerticalSpacingSensitivity
            };
        }

        /// <summary>
        /// One shared instance with default settings and detection turned off. The document set
        /// helpers pass it when they open a backend.
        /// </summary>
        public static IParagraphDetectionParams Empty = new ParagraphDetectionParamsWrapper(new MpsParagraphDetectionParamsClass(), false);
    }
}
