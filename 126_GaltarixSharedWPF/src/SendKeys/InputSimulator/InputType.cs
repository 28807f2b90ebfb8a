/*
 * Values for Input.Type that select mouse, keyboard or hardware data in the union.
 */
namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  public enum InputType : uint
  {
    MOUSE = 0,
    KEYBOARD = 1,
    HARDWARE = 2
  }
}
