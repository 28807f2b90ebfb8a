/*
 * Sends a single key press, down then up, to whichever window has the keyboard focus, through
 * Win32 SendInput.
 */
using System;
using System.Runtime.InteropServices;

namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  /// <summary>
  /// Sends keystrokes to the focused window through Win32 SendInput.
  /// </summary>
  public static class InputSimulator
  {
    /// <summary>
    /// Presses and releases the key.
    /// </summary>
    public static void SimulateKeyPress(VirtualKeyCode keyCode)
    {
      // Flags 0 is the key-down event; both events go in one SendInput call, so they are queued
      // together.
      var inputs = new[] { KeyInput(keyCode, 0), KeyInput(keyCode, (uint)KeyboardFlag.KEYUP) };
      // SendInput returns how many events it inserted; a return of 0 raises the exception.
      if (SendInput((uint)inputs.Length, inputs, Marshal.SizeOf(typeof(Input))) == 0)
      {
        throw new Exception(string.Format("The key press of {0} could not be sent.", keyCode));
      }
    }

    private static Input KeyInput(VirtualKeyCode keyCode, uint flags)
    {
      var input = new Input { Type = (uint)InputType.KEYBOARD };
      // Sets only the virtual key and flags; the other keyboard fields keep their defaults.
      input.Data.Keyboard = new KeyboardInput { Vk = (ushort)keyCode, Flags = flags };
      return input;
    }

    [DllImport("user32.dll", SetLastError = true)]
    private static extern uint SendInput(uint numberOfInputs, Input[] inputs, int sizeOfInputStructure);
  }
}
