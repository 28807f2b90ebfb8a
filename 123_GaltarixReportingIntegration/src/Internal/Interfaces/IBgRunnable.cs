/*
 * A single entry point for a background sender, given its parameters.
 */
namespace Galtarix.Reporting.Integration.Internal.Interfaces
{
  internal interface IBgRunnable
  {
    void BgSender(BgSenderParams bgParams);
  }
}
