// Stand-in for DevExpress.XtraEditors.Repository.RepositoryItemCollection: the in-place editors a
// control holds.
using System.Collections.Generic;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemCollection : List<RepositoryItem>
    {
    }
}
