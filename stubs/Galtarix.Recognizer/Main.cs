// Stand-in for the maker's recognizer library Galtarix.Recognizer (not in this tree): its registry section and the
// contract of a page-recogniser profile control.
namespace Galtarix.Recognizer
{
    /// <summary>
    /// Where the recognizers keep their settings: the designer sets its registry root's
    /// "Recognizers" key at its start.
    /// </summary>
    public static class Main
    {
        public static string RegSection { get; set; } = @"SOFTWARE\Galtarix\Transformation\4.0\Recognizers";
    }
}
