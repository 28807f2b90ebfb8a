namespace Galtarix.Transformation.Shared.Registry
{
  /// <summary>
  /// String values in the registry; the forms without a root use HKEY_CURRENT_USER.
  /// </summary>
  public interface IRegistryAccessor
  {
    string GetValue(string key, string valueName, string defaultValue);

    string GetValue(eRegistryRoot root, string key, string valueName, string defaultValue);

    void SetValue(string key, string valueName, string value);

    void SetValue(eRegistryRoot root, string key, string valueName, string value);
  }
}
