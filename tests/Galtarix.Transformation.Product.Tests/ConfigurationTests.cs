/*
 * Checks that the configuration provider reports the reduced feature list when these tests run.
 */
using Xunit;

namespace Galtarix.Transformation.Product.Tests
{
    public class ConfigurationTests
    {
        [Fact]
        public void WithoutTheSignedProductAssemblyTheFeatureListIsReduced()
        {
            Assert.Equal(ConfigurationTypes.ReducedFeatureList, ConfigurationProvider.GetConfigurationType());
        }
    }
}
