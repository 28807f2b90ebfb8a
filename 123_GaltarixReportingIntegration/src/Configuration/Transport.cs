/*
 * Configuration element that describes the message transport: a type, a storage account connection
 * string, queue and table names, a resend interval and a nested Retry element. String setters
 * store an empty string in place of null, so reading back a value that was set to null gives empty
 * text. ToString renders every value except Retry on one line.
 */
namespace Galtarix.Reporting.Integration.Configuration {
	using System.Configuration;
	using System.Globalization;

	/// <summary>
	/// Transport settings stored at Configuration File
	/// </summary>
	public class Transport : ConfigurationElement {
		#region Constants (7)

		private const string RetryPropertyName = "Retry";
		private const string TypePropertyName = "type";
		private const string AccountConnectionStringPropertyName = "accountConnectionString";
		private const string QueueNamePropertyName = "queueName";
		private const string TableNamePropertyName = "tableName";
		private const string ResendIntervalPropertyName = "resendInterval";
		/// <summary>
		/// Used as the ResendInterval default when the attribute is absent. It is an int like the
		/// property, so the getter's cast succeeds.
		/// </summary>
		private const int ResendIntervalDefault = 10000;

		#endregion

		#region Properties (6)

		/// <summary>
		/// Retry strategy
		/// </summary>
		[ConfigurationProperty(RetryPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual RetryStrategy Retry {
			// Retry has an element type rather than a simple value, so it appears as a child Retry
			// element in the configuration XML instead of as an attribute.
			get {
				return (RetryStrategy)this[RetryPropertyName];
			}
			set {
				this[RetryPropertyName] = value;
			}
		}

		/// <summary>
		/// Transport type
		/// </summary>
		[ConfigurationProperty(TypePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual string Type {
			get {
				return (string)this[TypePropertyName];
			}
			set {
				// Null is turned into an empty string before it is stored; every string setter
				// below follows the same rule.
				this[TypePropertyName] = value ?? string.Empty;
			}
		}

		/// <summary>
		/// Account connection string
		/// </summary>
		[ConfigurationProperty(AccountConnectionStringPropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual string AccountConnectionString {
			get {
				return (string)this[AccountConnectionStringPropertyName];
			}
			set {
				this[AccountConnectionStringPropertyName] = value ?? string.Empty;
			}
		}

		/// <summary>
		/// Queue name
		/// </summary>
		[ConfigurationProperty(QueueNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual string QueueName {
			get {
				return (string)this[QueueNamePropertyName];
			}
			set {
				this[QueueNamePropertyName] = value ?? string.Empty;
			}
		}

		/// <summary>
		/// Table name
		/// </summary>
		[ConfigurationProperty(TableNamePropertyName, IsRequired = false, IsKey = false, IsDefaultCollection = false)]
		public virtual string TableName {
			get {
				return (string)this[TableNamePropertyName];
			}
			set {
				this[TableNamePropertyName] = value ?? string.Empty;
			}
		}

		[
		ConfigurationProperty(
			ResendIntervalPropertyName, DefaultValue = ResendIntervalDefault, IsRequired = false, IsKey = false, IsDefaultCollection = false
		)
		]
		public virtual int ResendInterval {
			get {
				return (int)this[ResendIntervalPropertyName];
			}
			set {
				this[ResendIntervalPropertyName] = value;
			}
		}

		#endregion

		#region Methods (2)

		/// <summary>
		/// Can be true if web.config and TED config authorized.
		/// </summary>
		/// <returns></returns>
		public override bool IsReadOnly() {
			// Returning false lets properties be assigned after loading without the base class
			// rejecting the changes.
			return false;
		}

		public override string ToString() {
			// Invariant culture makes the output independent of the current thread culture.
			return string.Format(
			                     CultureInfo.InvariantCulture,
			                     "type: {0}; accountConnectionString: {1}; queueName: {2}; tableName: {3}; resendInterval: {4}",
			                     Type, AccountConnectionString, QueueName, TableName, ResendInterval
			                    );
		}

		#endregion
	}
}
