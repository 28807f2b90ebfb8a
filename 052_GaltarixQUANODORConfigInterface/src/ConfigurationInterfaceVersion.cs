using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;

namespace Galtarix.QUANODOR.ConfigInterface
{
	/// <summary>
	/// This class is used for versioning in the ConfigurationInterface, which is used for the configurator
	/// and the Galtarix Search and Matching Server web services
  /// </summary>
	public static class ConfigurationInterfaceVersion
	{
    /// <summary>
    /// The static fields are used to create the version number value.
    /// </summary>
    private const int Major = 1;
    /// <summary>
    /// Raise this by hand whenever the contract changes. Value is built as Major.Minor, for example
    /// 1.2.
    /// </summary>
    private const int Minor = 2;

		/// <summary>
		/// When doing changes to the ConfigurationInterface increment the version number by hand (Format Major.Minor)
		/// </summary>
		public static System.Version Value = new System.Version( Major, Minor );
	}
}
