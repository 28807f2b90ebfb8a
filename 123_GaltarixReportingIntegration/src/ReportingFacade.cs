using System;
using System.Collections.Generic;
using System.Threading;
using Galtarix.Reporting.Integration.Internal;
using Galtarix.Reporting.Integration.Internal.AzureTransport;
using Galtarix.Reporting.Integration.Logging;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Entry point of the reporting client: creates the session, batch, document and field objects
    /// that a module fills, and queues the resulting messages for the background senders.
    /// </summary>
    public static class Reporting
    {
        private static long _sentMessages;
        private static long _sendErrors;

        /// <summary>
        /// Raised by the local queue when a database statement fails.
        /// </summary>
        public static event DatabaseErrorEventHandler DatabaseError;

        /// <summary>
        /// Raised when a tenant's staging store cannot be reached.
        /// </summary>
        public static event AzureErrorEventHandler AzureError;

        internal static ILogger Logger
        {
            get { return Logging.Logger.Instance; }
        }

        /// <summary>
        /// When false, the WSA sender accepts any server certificate that has no policy errors.
        /// </summary>
        internal static bool CheckCertificates { get; set; } = true;

        /// <summary>
        /// True when at least one target URL is registered for the application id.
        /// </summary>
        public static bool IsEnabled(string appId)
        {
            return Config.GetTargetUrls(appId).Count > 0;
        }

        /// <summary>
        /// The first target URL registered for the application id, or an empty string.
        /// </summary>
        public static string GetTargetUrl(string appId)
        {
            IList<string> urls = Config.GetTargetUrls(appId);
            return urls.Count > 0 ? urls[0] : string.Empty;
        }

        /// <summary>
        /// Session info with this machine's name and, in a TotalAgility host, the current tenant.
        /// </summary>
        public static ISessionInfo CreateSessionInfo()
        {
            var info = new SessionInfo { MachineName = Environment.MachineName, UserType = ReportingUserType.WindowsUser };
            if (TenantInformation.IsTAEnvironment)
            {
                TenantInformation tenant = TenantInformation.AddCurrentTenant();
                if (tenant != null)
                {
                    info.TenantCode = tenant.TenantCode;
                    info.EnvironmentName = tenant.EnvironmentName;
                }
            }
            return info;
        }

        public static ISessionType CreateSessionType()
        {
            return new SessionType();
        }

        public static ISession Open(ISessionInfo sessionInfo)
        {
            return new Session(sessionInfo);
        }

        /// <summary>
        /// Waits until the queued messages are sent and stops the sender threads.
        /// </summary>
        public static void Close()
        {
            BgProcessing.StopAllThreads();
        }

        public static IDocument CreateDocument(string id)
        {
            return new Document(id);
        }

        public static IField CreateField(string name, string value)
        {
            return new Field(name, value, string.Empty);
        }

        public static IBatchField CreateBatchField(string name, string value)
        {
            return new BatchField { Name = name, Value = value };
        }

        public static IRules CreateRulesInfo()
        {
            return new Rules();
        }

        public static ISeparation CreateSeparationInfo()
        {
            return new Separation();
        }

        internal static IAdminParam CreateAdminParam(int type, string value, string version)
        {
            return new AdminParameter(type, value, version);
        }

        internal static EditImpl CreateEdit(ISessionInfo sessionInfo, IBatchInfo batch)
        {
            return new EditImpl(sessionInfo, batch, TimeSpan.Zero);
        }

        internal static BatchEditImpl CreateBatchEdit(ISessionInfo sessionInfo, IBatchInfo batch, string batchActionId, TimeSpan serverTimeDiff)
        {
            return new BatchEditImpl(sessionInfo, batch, batchActionId, serverTimeDiff);
        }

        internal static IBatchSession OpenBatchSession(ISessionInfo sessionInfo, IBatchInfo batch, DateTime when, ISessionType sessType)
        {
            return new BatchSession(sessionInfo, batch, when, sessType, false);
        }

        internal static IBatchSession CreateBatchSession(ISessionInfo sessionInfo, IBatchInfo batch, DateTime when, ISessionType sessType)
        {
            return new BatchSession(sessionInfo, batch, when, sessType, true);
        }

        /// <summary>
        /// Queues one message for the target of the application id, tenant and environment; a send
        /// failure stored on that target is thrown here once.
        /// </summary>
        internal static void SendData(string functionName, object data, string appId, string tenantCode, string environmentName = null)
        {
            TargetQueue.AddMessage(functionName, data, appId, tenantCode, environmentName);
        }

        internal static void IncSentMessagesBy(int count)
        {
            Interlocked.Add(ref _sentMessages, count);
        }

        internal static void IncSendErrorsBy(int count)
        {
            Interlocked.Add(ref _sendErrors, count);
        }

        internal static void OnAzureError(AzureErrorEventArgs args)
        {
            AzureError?.Invoke(args);
        }
    }
}
