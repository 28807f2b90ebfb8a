using System.Collections.Generic;

namespace Galtarix
{
    /// <summary>
    /// The remote record search as its client cache sees it: the source of the record lines that
    /// are not cached yet.
    /// </summary>
    public abstract class ImRemoteRecordSearchFoX : ICachePreFetchCallback<ulong, string>
    {
        public abstract string Fetch(string sContext, ulong nKey);

        public abstract List<string> FetchBulk(string sContext, List<ulong> lnKeys);
    }
}
