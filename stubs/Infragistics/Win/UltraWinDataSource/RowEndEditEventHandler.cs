// Stand-in for Infragistics.Win.UltraWinDataSource.RowEndEditEventHandler.
namespace Infragistics.Win.UltraWinDataSource
{
    public delegate void RowEndEditEventHandler(object sender, RowEndEditEventArgs e);
}
