// Stand-in for Infragistics.Win.Layout.FillType: how a control fills its cell of a grid bag layout.
namespace Infragistics.Win.Layout
{
    public enum FillType
    {
        None = 0,
        Horizontal = 1,
        Vertical = 2,
        Both = 3
    }
}
