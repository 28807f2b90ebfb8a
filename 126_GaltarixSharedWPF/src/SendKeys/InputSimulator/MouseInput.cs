/*
 * The mouse record inside the input union, where X and Y are signed and MouseData can carry
 * XButton values for extra-button events.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  [StructLayout(LayoutKind.Sequential)]
  internal struct MouseInput
  {
    public Int32 X;
    public Int32 Y;
    public UInt32 MouseData;
    public UInt32 Flags;
    public UInt32 Time;
    public IntPtr ExtraInfo;
  }
}
