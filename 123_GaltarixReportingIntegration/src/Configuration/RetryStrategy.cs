/*
 * Configuration element for retry settings: a count and two double values. Each is optional and
 * defaults to 10, 1000 and 1000 when its attribute is absent.
 */
namespace Galtarix.Reporting.Integration.Configuration {
    using System.Configuration;

    /// <summary>
    /// Retry settings stored at Configuration File
    /// </summary>
    public class RetryStrategy : ConfigurationElement {
        #region Constants (6)

        /// <summary>
        /// These attribute names are used both in the ConfigurationProperty declarations and in the
        /// indexer lookups, so the two must stay identical.
        /// </summary>
        private const string CountAttribute = "count";
        private const string TimeoutAttribute = "timeout";
        private const string IncrementAttribute = "increment";
        /// <summary>
        /// The default constants have the same types as their properties, so the unboxing casts in
        /// the getters succeed when an attribute is missing and the default is returned.
        /// </summary>
        private const int CountDefault = 10;
        private const double TimeoutDefault = 1000d;
        private const double IncrementDefault = 1000d;

        #endregion

        #region Properties (3)

        /// <summary>
        /// Number of retries
        /// </summary>
        [ConfigurationProperty(CountAttribute, DefaultValue = CountDefault, IsKey = true, IsRequired = false)]
        public int Count {
            get {
                return (int)this[CountAttribute];
            } set {
                this[CountAttribute] = value;
            }
        }

        /// <summary>
        /// Timeout before retry
        /// </summary>
        [ConfigurationProperty(TimeoutAttribute, DefaultValue = TimeoutDefault, IsKey = true, IsRequired = false)]
        public double Timeout {
            get {
                return (double)this[TimeoutAttribute];
            }
            set {
                this[TimeoutAttribute] = value;
            }
        }

        /// <summary>
        /// Increment for incremental backoff strategy
        /// </summary>
        [ConfigurationProperty(IncrementAttribute, DefaultValue = IncrementDefault, IsKey = true, IsRequired = false)]
        public double Increment {
            get {
                return (double)this[IncrementAttribute];
            }
            set {
                this[IncrementAttribute] = value;
            }
        }

        #endregion
    }
}
