/*
 * Stores the zone wizard dialog's position, size and window state per user through
 * ApplicationSettingsBase, behind one shared instance in Default. Until a value is saved, the
 * dialog opens at 100,100 with a size of 1024 by 768 in the normal state.
 */
using System.Configuration;
using System.Windows;

namespace Galtarix.Locator.ZoneWizard.Properties
{
  /// <summary>
  /// The user settings of the zone wizard: where its dialog stood and how big it was when it was last closed.
  /// </summary>
  internal sealed class Settings : ApplicationSettingsBase
  {
    /// <summary>
    /// Synchronized marks the instance for thread-safe access and returns it as SettingsBase, hence
    /// the cast.
    /// </summary>
    public static Settings Default { get; } = (Settings)Synchronized(new Settings());

    /// <summary>
    /// Each default string is converted to the property type, here "True" to a bool.
    /// </summary>
    [UserScopedSetting]
    [DefaultSettingValue("True")]
    public bool UpgradeRequired
    {
      get { return (bool)this["UpgradeRequired"]; }
      set { this["UpgradeRequired"] = value; }
    }

    [UserScopedSetting]
    [DefaultSettingValue("100")]
    public double Left
    {
      get { return (double)this["Left"]; }
      set { this["Left"] = value; }
    }

    [UserScopedSetting]
    [DefaultSettingValue("100")]
    public double Top
    {
      get { return (double)this["Top"]; }
      set { this["Top"] = value; }
    }

    [UserScopedSetting]
    [DefaultSettingValue("1024")]
    public double Width
    {
      get { return (double)this["Width"]; }
      set { this["Width"] = value; }
    }

    [UserScopedSetting]
    [DefaultSettingValue("768")]
    public double Height
    {
      get { return (double)this["Height"]; }
      set { this["Height"] = value; }
    }

    /// <summary>
    /// "Normal" is parsed into WindowState.Normal when no user value exists.
    /// </summary>
    [UserScopedSetting]
    [DefaultSettingValue("Normal")]
    public WindowState WindowState
    {
      get { return (WindowState)this["WindowState"]; }
      set { this["WindowState"] = value; }
    }
  }
}
