using Galtarix.Version.TotalAgility;
using Xunit;

namespace Galtarix.Version.TotalAgility.Tests
{
    public class VersionInfoTests
    {
        [Fact]
        public void VersionStringsAndCopyrightComeFromTheFileVersion()
        {
            Assert.Equal("1.0.0.0", VersionInfo.GaltarixVersion);
            Assert.Equal("1.0.0", VersionInfo.Galtarix3DigitVersion);
            Assert.Equal("1.0", VersionInfo.ProductMajorMinor);
            Assert.Equal("Copyright © Galtarix", VersionInfo.LegalTextShort);
        }
    }
}
