using System.Diagnostics;
using System.Reflection;

namespace Galtarix.Version.QUANODOR
{
    /// <summary>
    /// The search server's product version and legal texts, read from this library's file version info.
    /// </summary>
    public class VersionInfo
    {
        private readonly FileVersionInfo _fileVersionInfo = FileVersionInfo.GetVersionInfo(Assembly.GetAssembly(typeof(VersionInfo)).Location);

        public string GaltarixVersion
        {
            get { return _fileVersionInfo.ProductVersion; }
        }

        public string LegalTextShort
        {
            get { return _fileVersionInfo.LegalCopyright; }
        }

        public string LegalTextLong
        {
            get { return _fileVersionInfo.LegalTrademarks; }
        }
    }
}
