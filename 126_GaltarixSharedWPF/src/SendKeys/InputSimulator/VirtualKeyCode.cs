namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  /// <summary>
  /// Win32 virtual key codes (the keys that callers press).
  /// </summary>
  public enum VirtualKeyCode : ushort
  {
    LEFT = 0x25
  }
}
