/*
 * Holds one server instance's settings as independent settable properties with defaults. It does
 * no validation and derives nothing, so the code that fills it may set the properties in any
 * order.
 */
using System;
using Galtarix.QUANODOR.Global;
using Galtarix.QUANODOR.Shared;
using Galtarix.QUANODOR.Shared.Statistics;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// The settings of one server instance, from the command line of the self-hosting service or from its config
    /// file; what is not given keeps the default here.
    /// </summary>
    public class ConfigSettings
    {
        public bool SelfHosting { get; set; }
        public string InstanceName { get; set; } = GlobalSettings.DefaultInstanceName;
        /// <summary>
        /// DataRootFolder, Language, LogFilePath and StatisticsManagerSettings have no initializer,
        /// so they stay null until something sets them.
        /// </summary>
        public string DataRootFolder { get; set; }
        public int Port { get; set; } = 22000;
        public LogLevel LogLevel { get; set; } = LogLevel.Warn;
        public string Language { get; set; }
        public RunningMode RunningMode { get; set; } = RunningMode.NormalMode;
        public string QuanodorGroupName { get; set; } = "QUANODORAdministrators";
        public string LogFilePath { get; set; }
        public bool UseSecureSearch { get; set; }
        public int QuanodorMaximumResultCountThreshold { get; set; } = -1;
        public int ThrottlingBehaviorMaxConcurrentCalls { get; set; } = 128;
        /// <summary>
        /// Instances default to int.MaxValue, the largest int, while calls and sessions each
        /// default to 128.
        /// </summary>
        public int ThrottlingBehaviorMaxConcurrentInstances { get; set; } = int.MaxValue;
        public int ThrottlingBehaviorMaxConcurrentSessions { get; set; } = 128;
        /// <summary>
        /// All binding timeouts are whole seconds, and the client, config and streaming interfaces
        /// share the same defaults: 86400 s is 24 hours for receive and send, 600 s is 10 minutes
        /// for open, and 60 s is 1 minute for close.
        /// </summary>
        public int ClientInterfaceTcpBindingReceiveTimeoutInSecs { get; set; } = 86400;
        public int ClientInterfaceTcpBindingOpenTimeoutInSecs { get; set; } = 600;
        public int ClientInterfaceTcpBindingSendTimeoutInSecs { get; set; } = 86400;
        public int ClientInterfaceTcpBindingCloseTimeoutInSecs { get; set; } = 60;
        public int ConfigInterfaceTcpBindingReceiveTimeoutInSecs { get; set; } = 86400;
        public int ConfigInterfaceTcpBindingOpenTimeoutInSecs { get; set; } = 600;
        public int ConfigInterfaceTcpBindingSendTimeoutInSecs { get; set; } = 86400;
        public int ConfigInterfaceTcpBindingCloseTimeoutInSecs { get; set; } = 60;
        public int StreamingInterfaceTcpBindingReceiveTimeoutInSecs { get; set; } = 86400;
        public int StreamingInterfaceTcpBindingOpenTimeoutInSecs { get; set; } = 600;
        public int StreamingInterfaceTcpBindingSendTimeoutInSecs { get; set; } = 86400;
        public int StreamingInterfaceTcpBindingCloseTimeoutInSecs { get; set; } = 60;
        public StatisticsManagerSettings StatisticsManagerSettings { get; set; }
        public bool LogAllQueries { get; set; }
        /// <summary>
        /// TimeSpan.MaxValue is the largest TimeSpan, so no measured duration can be greater than
        /// this default.
        /// </summary>
        public TimeSpan LogQueriesIfOverTimeThreshold { get; set; } = TimeSpan.MaxValue;
    }
}
