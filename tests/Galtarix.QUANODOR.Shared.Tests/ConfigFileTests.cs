/*
 * Reads settings through ConfigFile from the test assembly's App.config. A key that is present
 * overrides the passed default, a missing key returns the default, and an unknown log level
 * throws. Also checks the throttling behaviour for the default load-balancer instance against the
 * fallback limit passed in.
 */
using System;
using System.Collections.Generic;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared.Statistics;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    // Settings from the test assembly's App.config.
    public class ConfigFileTests
    {
        [Fact]
        public void ValuesReadFromConfigFileAndMissingOnesTakeTheDefault()
        {
            // 23000 comes from App.config, not from the default of 22000.
            Assert.Equal(23000, ConfigFile.GetPortIfExistsOrSetDefault(22000));
            Assert.Equal(RunningMode.SingleNodeMode, ConfigFile.GetRunningModeIfExistsOrSetDefault(RunningMode.NormalMode));
            Assert.Equal(TimeSpan.FromMilliseconds(250), ConfigFile.GetLogQueriesIfOverTimeThresholdIfExistsOrSetDefault(TimeSpan.Zero));
            Assert.Equal(new List<QueryInterfaceOperation> { QueryInterfaceOperation.Search, QueryInterfaceOperation.Ping },
                ConfigFile.GetStatisticsManagerOperationsFilteredIfExistsOrSetDefault(null));

            // These defaults come back unchanged because App.config holds no value for these keys.
            Assert.Equal("Admins", ConfigFile.GetQuanodorAdministratorsGroupNameIfExistsOrSetDefault("Admins"));
            Assert.Equal(TimeSpan.FromMinutes(5), ConfigFile.GetStatisticsManagerReportingFrequencyIfExistsOrSetDefault(TimeSpan.FromMinutes(5)));
        }

        [Fact]
        public void UnknownLogLevelInConfigFileIsRefused()
        {
            // An unknown level throws even though a default is given.
            Assert.Throws<Exception>(() => ConfigFile.GetLogLevelIfExistsOrSetDefault(LogLevel.Warn));
        }

        [Fact]
        public void ThrottlingLimitsBelowOneFallBackToTheDefault()
        {
            // As the test name states, limits below one are replaced by the 2048 passed in, for
            // both calls and sessions.
            var behavior = ServiceThrottling.CreateServiceThrottlingBehavior(GlobalSettings.DefaultLoadBalancerInstanceName, 2048);

            Assert.Equal(2048, behavior.MaxConcurrentCalls);
            Assert.Equal(2048, behavior.MaxConcurrentSessions);
        }
    }
}
