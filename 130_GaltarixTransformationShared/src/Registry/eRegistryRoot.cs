namespace Galtarix.Transformation.Shared.Registry
{
  /// <summary>
  /// The registry hive a value lives in. Callers name the same hive in several ways, so every name
  /// of a hive has the same value.
  /// </summary>
  public enum eRegistryRoot
  {
    ROOT_CURRENT_USER = 0,
    USER = ROOT_CURRENT_USER,
    LOCAL_MACHINE = 1,
    HKEY_LOCAL_MACHINE = LOCAL_MACHINE,
    LocalMachine = LOCAL_MACHINE,
    MACHINE = LOCAL_MACHINE,
    HKLMMachine = LOCAL_MACHINE,
    HKLM = LOCAL_MACHINE
  }
}
