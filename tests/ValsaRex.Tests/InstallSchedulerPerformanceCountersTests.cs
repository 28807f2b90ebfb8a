using System.Diagnostics;
using Xunit;

namespace ValsaRex.Tests
{
    /// <summary>
    /// Mono keeps a custom counter category in the memory of the process that creates it, so the
    /// program's work is seen from this process.
    /// </summary>
    public class InstallSchedulerPerformanceCountersTests
    {
        [Fact]
        public void InstallCreatesTheSchedulerCategoryWithItsCountersAndUninstallRemovesIt()
        {
            Assert.Equal(0, InstallSchedulerPerformanceCounters.Main(new[] { "/install" }));
            Assert.True(PerformanceCounterCategory.Exists("Server Scheduler"));
            Assert.Equal(24, new PerformanceCounterCategory("Server Scheduler").GetCounters().Length);

            Assert.Equal(0, InstallSchedulerPerformanceCounters.Main(new[] { "/uninstall" }));
            Assert.False(PerformanceCounterCategory.Exists("Server Scheduler"));
        }

        [Fact]
        public void AnythingButOneExactSwitchEndsWithExitCodeOne()
        {
            Assert.Equal(1, InstallSchedulerPerformanceCounters.Main(new string[0]));
            Assert.Equal(1, InstallSchedulerPerformanceCounters.Main(new[] { "/Install" }));
            Assert.Equal(1, InstallSchedulerPerformanceCounters.Main(new[] { "/install", "/uninstall" }));
            Assert.False(PerformanceCounterCategory.Exists("Server Scheduler"));
        }
    }
}
