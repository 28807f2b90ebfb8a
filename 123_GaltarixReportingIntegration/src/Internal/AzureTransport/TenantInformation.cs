/*
 * Keeps a process-wide registry of tenants keyed by tenant code and environment name, plus a
 * separate availability map that senders consult. AddCurrentTenant asks the reflection-based
 * accessor whether the host is multi-tenant and picks the tenant code and environment name, or a
 * fixed label and an empty name otherwise. It then builds and registers the entry, marking it
 * available on success, or unavailable with the Azure error event raised on failure.
 * UpdateTenantState and IsTenantAvailable use the availability map independently of the registry,
 * so a tenant can be blocked without being registered.
 */
using System;
using System.Collections.Concurrent;
using System.Globalization;

namespace Galtarix.Reporting.Integration.Internal.AzureTransport
{
    internal class TenantInformation
    {
        /// <summary>
        /// Shared accessor; it is declared before _isTAEnvironment because static fields initialise
        /// in textual order and that field reads its Initialized flag.
        /// </summary>
        private static readonly TenantCodeAccessor TenantAccessor = new TenantCodeAccessor();

        private static readonly ConcurrentDictionary<ValueTuple<string, string>, TenantInformation> Tenants =
            new ConcurrentDictionary<ValueTuple<string, string>, TenantInformation>();

        /// <summary>
        /// Maps tenantCode concatenated with environmentName to the last reported availability; a
        /// missing key counts as available.
        /// </summary>
        private static readonly ConcurrentDictionary<string, bool> BlockedTenants = new ConcurrentDictionary<string, bool>();

        /// <summary>
        /// Starts as whether the host types were found by reflection; the public setter can
        /// override it.
        /// </summary>
        private static bool _isTAEnvironment = TenantAccessor.Initialized;

        private string _stagingDBConnString;

        private TenantInformation(string tenantCode, string environmentName, string stagingDbConnectionString)
        {
            if (string.IsNullOrEmpty(tenantCode)) throw new ArgumentNullException("tenantCode");
            if (string.IsNullOrEmpty(tenantCode)) throw new ArgumentNullException("deploymentType");

            TenantCode = tenantCode;
            EnvironmentName = environmentName;
            _stagingDBConnString = stagingDbConnectionString;
        }

        public static bool IsTAEnvironment { get { return _isTAEnvironment; } set { _isTAEnvironment = value; } }

        public static TenantInformation AddCurrentTenant()
        {
            var currentTenant = TenantAccessor.GetIsMultiTenant() ? TenantAccessor.GetTenantCode() : "Non-multitenant environment";
            var currentEnvironmentName = TenantAccessor.GetIsMultiTenant() ? TenantAccessor.GetEnvironmentName() : string.Empty;

            return string.IsNullOrEmpty(currentTenant) ? null : RetrieveTenantInformation(currentTenant, currentEnvironmentName);
        }

        public static void AddTenant(string tenantCode, string environmentName, string stagingDBConnectionString)
        {
            // Overwrites any existing entry for the same pair, so the latest staging connection
            // string wins.
            Tenants[new ValueTuple<string, string>(tenantCode, environmentName)] = new TenantInformation(tenantCode, environmentName, stagingDBConnectionString);
        }

        public static TenantInformation GetTenant(string tenantCode, string environmentName)
        {
            TenantInformation tenant;
            Tenants.TryGetValue(new ValueTuple<string, string>(tenantCode, environmentName), out tenant);
            // Null when the pair was never registered.
            return tenant;
        }

        internal static bool IsTenantAvailable(string tenantCode, string environmentName)
        {
            bool present;

            // True for an empty code, for a key never recorded, or for one last recorded as
            // available; e.g. after UpdateTenantState("A", "prod", false) the key "Aprod" holds
            // false and this returns false.
            return string.IsNullOrEmpty(tenantCode) || !BlockedTenants.TryGetValue(tenantCode + environmentName, out present) || present;
        }

        internal static void UpdateTenantState(string tenantCode, string environmentName, bool available)
        {
            // Empty codes are never recorded, matching IsTenantAvailable, which treats them as
            // available.
            if (string.IsNullOrEmpty(tenantCode))
            {
                return;
            }

            BlockedTenants.AddOrUpdate(tenantCode + environmentName, available, (s, b) => available);
        }

        public string TenantCode { get; private set; }

        public string EnvironmentName { get; private set; }

        public string StagingConnectionString { get { return _stagingDBConnString; } }

        private static TenantInformation RetrieveTenantInformation(string tenantCode, string environmentName)
        {
            TenantInformation tenant = null;

            var stagingConnStr = TenantAccessor.GetStagingDbConnString();
            TenantAccessor.GetLinkedServersFeatureEnabled();

            try
            {
                // Replaces any registered entry for the pair and keeps the new one as the result.
                tenant = Tenants[new ValueTuple<string, string>(tenantCode, environmentName)] = new TenantInformation(tenantCode, environmentName, stagingConnStr);

                UpdateTenantState(tenantCode, environmentName, true);
            }
            catch (Exception ex)
            {
                // On failure the tenant is marked blocked and null is returned to the caller.
                UpdateTenantState(tenantCode, environmentName, false);

                Reporting.OnAzureError(new AzureErrorEventArgs(string.Format(CultureInfo.InvariantCulture, "Initialization of tenant {0} failed: {1}.", tenantCode, ex)));
            }

            return tenant;
        }
    }
}
