using System;

namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  /// <summary>
  /// Specifies various aspects of a keystroke.
  /// </summary>
  [Flags]
  public enum KeyboardFlag : uint
  {
    /// <summary>
    /// The key is an extended key.
    /// </summary>
    EXTENDEDKEY = 0x0001,

    /// <summary>
    /// If specified, the key is being released. If not, the key is being depressed.
    /// </summary>
    KEYUP = 0x0002,

    /// <summary>
    /// If specified, the system synthesizes a VK_PACKET keystroke. 
    /// The wVk parameter must be zero.
    /// </summary>
    UNICODE = 0x0004,

    /// <summary>
    /// If specified, wScan identifies the key and wVk is ignored.
    /// </summary>
    SCANCODE = 0x0008
  }
}
