/*
 * Tests LicenseProvider.Instance after LicenseInfoProvider.Initialize has pointed it at a mocked
 * ILicenseProvider. IsVolumeAvailable returns a pair of flags, the first for availability and the
 * second set when a VolumeAvailabilityChecked handler cancels the check; charging goes to the
 * provider's UseVolumeLicense.
 */
using Moq;
using Xunit;

namespace Galtarix.Transformation.Product.Tests
{
    /// <summary>
    /// LicenseProvider is one instance per process; the tests of this class run one after another.
    /// </summary>
    public class VolumeTests
    {
        [Fact]
        public void VolumeIsAvailableOnlyWhileTheProviderHasSome()
        {
            var withVolume = new Mock<ILicenseProvider>();
            withVolume.Setup(p => p.GetVolume(LicenseData.LICID_TABLE)).Returns(25);
            LicenseInfoProvider.Initialize(withVolume.Object);
            Assert.Equal((true, false), LicenseProvider.Instance.IsVolumeAvailable(LicenseData.LICID_TABLE));

            var without = new Mock<ILicenseProvider>();
            // A mock with no volume set up returns 0, and the same id is then expected to be
            // unavailable, so the instance follows the latest Initialize call.
            LicenseInfoProvider.Initialize(without.Object);
            Assert.Equal((false, false), LicenseProvider.Instance.IsVolumeAvailable(LicenseData.LICID_TABLE));
        }

        [Fact]
        public void ChargingUsesTheProvidersVolume()
        {
            var provider = new Mock<ILicenseProvider>();
            LicenseInfoProvider.Initialize(provider.Object);

            LicenseProvider.Instance.ChargeVolume(LicenseData.LICID_TABLE, 3);

            provider.Verify(p => p.UseVolumeLicense(LicenseData.LICID_TABLE, 3), Times.Once);
        }

        [Fact]
        public void ACancelledCheckDefersTheChargeWithoutAskingTheProvider()
        {
            // A strict mock throws on any call, so this test also shows that a cancelled check
            // never reaches the provider.
            var provider = new Mock<ILicenseProvider>(MockBehavior.Strict);
            LicenseInfoProvider.Initialize(provider.Object);
            LicenseProvider.VolumeAvailabilityCheckedEventHandler cancel = (s, e) => e.Cancel = true;
            LicenseProvider.Instance.VolumeAvailabilityChecked += cancel;
            try
            {
                Assert.Equal((false, true), LicenseProvider.Instance.IsVolumeAvailable(LicenseData.LICID_TABLE));
            }
            finally
            {
                // Removed in finally because the shared instance outlives this test.
                LicenseProvider.Instance.VolumeAvailabilityChecked -= cancel;
            }
        }
    }
}
