// Stand-in for Infragistics.Win.UltraWinDataSource.UltraDataSource: a data source component that a form
// holds beside its grid; the suite's forms bind their grids to their own lists, so it holds no data.
using System.ComponentModel;

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataSource : Component, ISupportInitialize
    {
        public UltraDataSource()
        {
        }

        public UltraDataSource(IContainer container) : this()
        {
            container.Add(this);
        }

        void ISupportInitialize.BeginInit()
        {
        }

        void ISupportInitialize.EndInit()
        {
        }
    }
}
