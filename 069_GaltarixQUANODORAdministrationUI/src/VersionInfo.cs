using System;
using System.Diagnostics;

namespace Galtarix.Version.QUANODOR
{
    /// <summary>
    /// The product's version and legal texts, as the file version information of this program
    /// holds them.
    /// </summary>
    public class VersionInfo
    {
        private readonly FileVersionInfo _fileVersionInfo = FileVersionInfo.GetVersionInfo(typeof(VersionInfo).Assembly.Location);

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
            get { return _fileVersionInfo.LegalCopyright + Environment.NewLine + _fileVersionInfo.LegalTrademarks; }
        }
    }
}
