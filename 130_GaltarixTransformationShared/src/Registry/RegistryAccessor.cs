using System;
using Microsoft.Win32;

namespace Galtarix.Transformation.Shared.Registry
{
  /// <summary>
  /// Reads and writes string values through Microsoft.Win32. Keys are paths below the hive, such
  /// as "SOFTWARE\Galtarix\Transformation\4.0\Settings"; the registry reads a doubled backslash
  /// as one.
  /// </summary>
  public class RegistryAccessor : IRegistryAccessor
  {
    private static readonly RegistryAccessor _instance = new RegistryAccessor();

    private RegistryKey _currentUser;

    public static RegistryAccessor Instance
    {
      get { return _instance; }
    }

    /// <summary>
    /// Opens the HKEY_CURRENT_USER handle now, so that later calls keep using the user who
    /// started the program.
    /// </summary>
    public void OpenHandle()
    {
      _currentUser = RegistryKey.OpenBaseKey(RegistryHive.CurrentUser, RegistryView.Default);
    }

    public string GetValue(string key, string valueName, string defaultValue)
    {
      return GetValue(eRegistryRoot.ROOT_CURRENT_USER, key, valueName, defaultValue);
    }

    /// <summary>
    /// Returns the default when the key or the value does not exist.
    /// </summary>
    public string GetValue(eRegistryRoot root, string key, string valueName, string defaultValue)
    {
      using (var registryKey = GetRoot(root).OpenSubKey(key))
      {
        return registryKey == null ? defaultValue : Convert.ToString(registryKey.GetValue(valueName, defaultValue));
      }
    }

    /// <summary>
    /// Returns the value names of the key, none when it does not exist.
    /// </summary>
    public string[] GetValues(eRegistryRoot root, string key)
    {
      using (var registryKey = GetRoot(root).OpenSubKey(key))
      {
        return registryKey == null ? new string[0] : registryKey.GetValueNames();
      }
    }

    public void SetValue(string key, string valueName, string value)
    {
      SetValue(eRegistryRoot.ROOT_CURRENT_USER, key, valueName, value);
    }

    /// <summary>
    /// Creates the key when it is missing; a null value is stored as an empty string.
    /// </summary>
    public void SetValue(eRegistryRoot root, string key, string valueName, string value)
    {
      using (var registryKey = GetRoot(root).CreateSubKey(key))
      {
        registryKey.SetValue(valueName, value ?? string.Empty);
      }
    }

    /// <summary>
    /// Removing a value or key that does not exist does nothing.
    /// </summary>
    public void DeleteValue(string key, string valueName)
    {
      using (var registryKey = GetRoot(eRegistryRoot.ROOT_CURRENT_USER).OpenSubKey(key, true))
      {
        if (registryKey != null)
          registryKey.DeleteValue(valueName, false);
      }
    }

    private RegistryKey GetRoot(eRegistryRoot root)
    {
      if (root == eRegistryRoot.LOCAL_MACHINE)
        return Microsoft.Win32.Registry.LocalMachine;

      if (_currentUser == null)
        OpenHandle();
      return _currentUser;
    }
  }
}
