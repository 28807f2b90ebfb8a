/*
 * Mirrors the Win32 HARDWAREINPUT layout: a message value followed by two 16-bit parameter halves,
 * kept in declaration order.
 */
using System;
using System.Runtime.InteropServices;

#pragma warning disable SA1201 // Elements should appear in the correct order
namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  [StructLayout(LayoutKind.Sequential)]
  internal struct HardwareInput
  {
    public UInt32 Msg;
    public UInt16 ParamL;
    public UInt16 ParamH;
  }
}
