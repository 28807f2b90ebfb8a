/*
 * Overlays the mouse, keyboard and hardware records at offset zero, so only the record named by
 * Input.Type holds valid data.
 */
using System.Runtime.InteropServices;

namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  [StructLayout(LayoutKind.Explicit)]
  internal struct MouseKeyboardHardwareInput
  {
    [FieldOffset(0)]
    public MouseInput Mouse;

    [FieldOffset(0)]
    public KeyboardInput Keyboard;

    [FieldOffset(0)]
    public HardwareInput Hardware;
  }
}
