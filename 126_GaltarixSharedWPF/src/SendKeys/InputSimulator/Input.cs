/*
 * A tagged input record, where Type picks which member of the overlapping Data union is
 * meaningful.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  [StructLayout(LayoutKind.Sequential)]
  internal struct Input
  {
    public UInt32 Type;
    public MouseKeyboardHardwareInput Data;
  }
}
