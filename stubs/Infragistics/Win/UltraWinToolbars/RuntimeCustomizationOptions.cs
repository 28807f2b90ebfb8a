// Stand-in for Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions: what the user may customize at run time; kept as set (the toolbars here offer no customizing).

namespace Infragistics.Win.UltraWinToolbars
{
    public enum RuntimeCustomizationOptions
    {
        Default,
        None,
        AllowCustomizeDialog,
        AllowAltClickToolDragging,
        AllowImageEditing,
        All
    }
}
