/*
 * Gives the migration's localized texts by key from the embedded Properties.Resources table, all
 * through one ResourceManager created for this assembly.
 */
namespace Galtarix.TaldeRo.CaptureDataMigration.Properties
{
    /// <summary>
    /// The migration's texts (Resources.resx).
    /// </summary>
    internal static class Resources
    {
        internal static global::System.Resources.ResourceManager ResourceManager { get; } =
            new global::System.Resources.ResourceManager("Galtarix.TaldeRo.CaptureDataMigration.Properties.Resources", typeof(Resources).Assembly);

        /// <summary>
        /// Each key is the property's own name through nameof, so renaming a property changes the
        /// key it looks up; a key missing from the table returns null.
        /// </summary>
        internal static string ConnectionStringIsEmpty => ResourceManager.GetString(nameof(ConnectionStringIsEmpty));

        internal static string SeedsNotRetreived => ResourceManager.GetString(nameof(SeedsNotRetreived));

        internal static string ConfigInvalidParamValue => ResourceManager.GetString(nameof(ConfigInvalidParamValue));

        internal static string ConfigParamRequired => ResourceManager.GetString(nameof(ConfigParamRequired));
    }
}
