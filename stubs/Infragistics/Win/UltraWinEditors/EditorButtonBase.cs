// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonBase: a button of an editor, known by its Key.
namespace Infragistics.Win.UltraWinEditors
{
    public class EditorButtonBase
    {
        public string Key { get; set; } = string.Empty;
    }
}
