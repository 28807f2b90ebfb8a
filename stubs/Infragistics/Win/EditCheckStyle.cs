// Stand-in for Infragistics.Win.EditCheckStyle: how a check editor is drawn.

namespace Infragistics.Win
{
    public enum EditCheckStyle
    {
        Default,
        CheckBox,
        Button,
        Check,
        Switch
    }
}
