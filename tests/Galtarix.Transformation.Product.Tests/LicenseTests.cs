/*
 * Tests how LicenseData is built from a mocked ILicenseProvider: which volume licence ids switch
 * on which feature ids and field limits, what a used-up volume or a throwing provider gives, how
 * the legacy page-count flags decide the field limit, and when an evaluation system counts as
 * real. Each provider-based test starts from the Provider helper and adds the setups its case
 * needs.
 */
using System.Collections.Generic;
using Moq;
using Xunit;

namespace Galtarix.Transformation.Product.Tests
{
    public class LicenseTests
    {
        /// <summary>
        /// Reports each given id as an existing volume licence holding 1000; calls for any other id
        /// fall to Moq's loose defaults, false and 0, so only the listed volumes count as
        /// installed.
        /// </summary>
        private static Mock<ILicenseProvider> Provider(params int[] volumes)
        {
            var provider = new Mock<ILicenseProvider>();
            foreach (int id in volumes)
            {
                provider.Setup(p => p.VolumeLicenseExists(id)).Returns(true);
                provider.Setup(p => p.GetVolume(id)).Returns(1000);
            }
            return provider;
        }

        [Fact]
        public void LicenseDataIsReadFromTheProvidersVolumes()
        {
            var provider = Provider(LicenseData.LICID_BASE5_FIELDS, LicenseData.LICID_INVOICE_ADD_ON);
            provider.Setup(p => p.GetSerialNumber()).Returns("4711");
            string error;

            LicenseData data = LicenseData.GetInitializedInstance(provider.Object, out error);

            Assert.Equal(string.Empty, error);
            Assert.Equal("4711", data.DongleNumber);
            Assert.True(data.IsFeatureIdLicensed(LicenseData.FEATUREID_FormatLoc));
            Assert.True(data.IsFeatureIdLicensed(LicenseData.FEATUREID_TableLoc));
            Assert.True(data.IsFeatureIdLicensed(LicenseData.FEATUREID_VendorLocator));
            // The two volumes are expected to enable format, table and vendor location but not
            // line item matching, and to give the five-field limit rather than unlimited fields.
            Assert.False(data.IsFeatureIdLicensed(LicenseData.FEATUREID_LineItemMatchingLoc));
            Assert.True(data.FieldsBase5());
            Assert.False(data.FieldsUnlimited());
        }

        [Fact]
        public void AVolumeThatIsUsedUpLicensesNothing()
        {
            var provider = Provider();
            provider.Setup(p => p.VolumeLicenseExists(LicenseData.LICID_BASE_UNLIMITED_FIELDS)).Returns(true);
            provider.Setup(p => p.GetVolume(LicenseData.LICID_BASE_UNLIMITED_FIELDS)).Returns(0);
            string error;

            LicenseData data = LicenseData.GetInitializedInstance(provider.Object, out error);

            Assert.False(data.IsFeatureIdLicensed(LicenseData.FEATUREID_StandardEvaluator));
            Assert.False(data.FieldsUnlimited());
        }

        [Fact]
        public void ProviderFailureGivesNoLicenseDataAndItsMessage()
        {
            var provider = Provider();
            // The exception's message is expected to come back through the out parameter, with a
            // null instance.
            provider.Setup(p => p.GetSerialNumber()).Throws(new System.InvalidOperationException("no licence server"));
            string error;

            Assert.Null(LicenseData.GetInitializedInstance(provider.Object, out error));
            Assert.Equal("no licence server", error);
        }

        [Fact]
        public void OldPageCountLicensesFieldsByTheLegacyFlags()
        {
            var data = new LicenseData { BaseOldPageCountAvailable = true, LegacyAutoIndexBase = true };
            Assert.True(data.FieldsBase5());
            Assert.False(data.FieldsUnlimited());

            // Adding the upgrade flag to the base flag is expected to turn the answer from five
            // fields to unlimited fields.
            data.LegacyUnlimitedFieldsUpgrade = true;
            Assert.False(data.FieldsBase5());
            Assert.True(data.FieldsUnlimited());
        }

        [Fact]
        public void EvaluationSystemIsRealOnlyWithoutInstalledVolumes()
        {
            var provider = Provider(LicenseData.LICID_TABLE);
            provider.Setup(p => p.IsEvaluationMode()).Returns(true);

            // With evaluation mode on, the check is expected to be true while no listed id is
            // installed on the provider, and false once a listed id, here the table volume, is.
            Assert.True(LicenseData.IsRealEvalSystem(provider.Object, new List<int> { LicenseData.LICID_CLARITY }));
            Assert.False(LicenseData.IsRealEvalSystem(provider.Object, new List<int> { LicenseData.LICID_TABLE }));
        }
    }
}
