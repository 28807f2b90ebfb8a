/*
 * Accepted is 0, so a default ZoneState value is Accepted.
 */
namespace Galtarix.Locator.ZoneWizard
{
    public enum ZoneState
    {
        Accepted = 0,
        Detected
    }
}
