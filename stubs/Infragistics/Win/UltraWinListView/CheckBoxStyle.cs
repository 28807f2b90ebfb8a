// Stand-in for Infragistics.Win.UltraWinListView.CheckBoxStyle: the check box an item shows.
namespace Infragistics.Win.UltraWinListView
{
    public enum CheckBoxStyle
    {
        None,
        CheckBox,
        RadioButton
    }
}
