using System.ServiceModel.Description;
using System.ServiceModel.Configuration;

namespace Galtarix.QUANODOR.Shared
{
    // The purpose of this class is to enforce service throttling.
    public class ServiceThrottling
    {
        /// <summary>
        /// A missing or failing configuration read, or any value of zero or less, falls back to
        /// defaultValue. instanceName is not used.
        /// </summary>
        public static int GetLoadBalancerThrottlingBehaviorMaxConcurrentCalls(string instanceName, int defaultValue)
        {
            var value = -1;

            try
            {
                value = ConfigFile.GetThrottlingBehaviorMaxConcurrentCallsIfExistsOrSetDefault(defaultValue);
            }
            catch
            {

            }

            // WCF throttling limits must be positive, so values of zero or below are never passed
            // on.
            if (value <= 0)
            {
                value = defaultValue;
            }

            return value;
        }

        public static int GetLoadBalancerThrottlingBehaviorMaxConcurrentInstances(string instanceName, int defaultValue)
        {
            var value = -1;

            try
            {
                value = ConfigFile.GetThrottlingBehaviorMaxConcurrentInstancesIfExistsOrSetDefault(defaultValue);
            }
            catch
            {

            }

            if (value <= 0)
            {
                value = defaultValue;
            }

            return value;
        }

        public static int GetLoadBalancerThrottlingBehaviorMaxConcurrentSessions(string instanceName, int defaultValue)
        {
            var value = -1;

            try
            {
                value = ConfigFile.GetThrottlingBehaviorMaxConcurrentSessionsIfExistsOrSetDefault(defaultValue);
            }
            catch
            {

            }

            if (value <= 0)
            {
                value = defaultValue;
            }

            return value;
        }

        /// <summary>
        /// The limits of the instance from the configuration file, each falling back to defaultValue.
        /// </summary>
        public static ServiceThrottlingBehavior CreateServiceThrottlingBehavior(string instanceName, int defaultValue)
        {
            return CreateServiceThrottlingBehavior(GetLoadBalancerThrottlingBehaviorMaxConcurrentCalls(instanceName, defaultValue),
                GetLoadBalancerThrottlingBehaviorMaxConcurrentInstances(instanceName, defaultValue),
                GetLoadBalancerThrottlingBehaviorMaxConcurrentSessions(instanceName, defaultValue));
        }

        /// <summary>
        /// Values are passed through unchanged; callers should take them from the getters above,
        /// which guarantee positive numbers.
        /// </summary>
        public static ServiceThrottlingBehavior CreateServiceThrottlingBehavior(int maxConcurrentCalls, int maxConcurrentInstances, int maxConcurrentSessions)
        {
            var throttlingBehavior = new ServiceThrottlingBehavior()
            {
                MaxConcurrentCalls = maxConcurrentCalls,
                MaxConcurrentInstances = maxConcurrentInstances,
                MaxConcurrentSessions = maxConcurrentSessions
            };
            return throttlingBehavior;
        }
    }
}
