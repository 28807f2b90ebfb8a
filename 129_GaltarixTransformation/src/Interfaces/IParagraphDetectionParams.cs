/*
 * Declares paragraph detection settings: an enabled flag, three spacing sensitivities as doubles,
 * and a method yielding a CscParagraphDetectionParams object.
 */
using Galtarix.Cascade.XDoc;

namespace Galtarix.Transformation.Interfaces
{
    public interface IParagraphDetectionParams
    {
        bool IsParagraphDetectionEnabled { get; }
        double VerticalSpacingSensitivity { get; }
        double HorizontalSpacingSensitivity { get; }
        double IndentationSpacingSensitivity { get; }

        CscParagraphDetectionParams GetParagraphDetectionParams();
    }
}
