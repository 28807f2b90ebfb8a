using System;
using System.Runtime.Serialization;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Module, station, site and user of the messages of one session, with the tenant they are
    /// stored for.
    /// </summary>
    [DataContract]
    internal class SessionInfo : ISessionInfo
    {
        [DataMember]
        public string ModuleName { get; set; }
        [DataMember]
        public string ModuleId { get; set; }
        [DataMember]
        public string Station { get; set; }
        [DataMember]
        public string SiteName { get; set; }
        [DataMember]
        public int SiteId { get; set; }
        [DataMember]
        public string UserId { get; set; }
        [DataMember]
        public string UserName { get; set; }
        [DataMember]
        public string MachineName { get; set; }
        [DataMember]
        public string AppId { get; set; }
        [DataMember]
        public ProductID ProductId { get; set; }
        [DataMember]
        public ReportingUserType UserType { get; set; }
        [DataMember]
        public string TenantCode { get; set; }
        [DataMember]
        public string EnvironmentName { get; set; }
    }

    internal static class SessionInfoExtensions
    {
        /// <summary>
        /// Tenant code and environment name; both null for a session info without a tenant.
        /// </summary>
        internal static Tuple<string, string> GetTenantData(this ISessionInfo info)
        {
            var sessionInfo = info as SessionInfo;
            return sessionInfo == null ? Tuple.Create<string, string>(null, null) : Tuple.Create(sessionInfo.TenantCode, sessionInfo.EnvironmentName);
        }

        internal static string GetTenantCode(this ISessionInfo info)
        {
            return info.GetTenantData().Item1;
        }
    }
}
