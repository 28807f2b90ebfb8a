/*
 * Holds the registry value names for a bundle's upgrade code, provider key, patch code and
 * version. Also declares a reader that lists subkeys and a subkey's value names, reads a typed
 * value, and tests whether a value exists.
 */
namespace Galtarix.Bootstrapper.Ux.Registry
{
    public static class BundleRegistryConstants
    {
        public const string UpgradeValueName = "BundleUpgradeCode";
        public const string ProductValueName = "BundleProviderKey";
        public const string PatchValueName = "BundlePatchCode";
        public const string VersionValueName = "BundleVersion"; 
    }

    public interface IRegistryReader
    {
        string[] GetSubKeys();
        string[] GetValueNames(string subKeyName);

        T GetValue<T>(string subKeyName, string valueName) where T : class;
        bool HasValueEntry(string subKeyName, string valueName);
    }
}
