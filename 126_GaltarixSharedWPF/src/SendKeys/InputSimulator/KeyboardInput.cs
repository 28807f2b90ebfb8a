/*
 * The keyboard record inside the input union, whose Flags field takes KeyboardFlag bits such as
 * KEYUP for a key release.
 */
namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  using System;
  using System.Runtime.InteropServices;

  [StructLayout(LayoutKind.Sequential)]
  internal struct KeyboardInput
  {
    public UInt16 Vk;
    public UInt16 Scan;
    public UInt32 Flags;
    public UInt32 Time;
    public IntPtr ExtraInfo;
  }
}
