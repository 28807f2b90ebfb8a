/*
 * Bit values that name the extra mouse buttons, for use in MouseInput.MouseData.
 */
namespace Galtarix.Shared.WPF.SendKeys.InputSimulator
{
  public enum XButton : uint
  {
    XBUTTON1 = 0x0001,
    XBUTTON2 = 0x0002
  }
}
