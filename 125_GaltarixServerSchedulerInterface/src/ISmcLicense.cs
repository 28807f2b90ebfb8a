/*
 * Two calls that start and stop background usage recording for licensing.
 */
namespace Galtarix.Server.Scheduler.Interface
{
  public interface ISmcLicense
  {
    // Nutzungserfassung initialisieren.
    void LicenseBackgroundProcessingStart();

    // Nutzungserfassung deinitialisieren.
    void LicenseBackgroundProcessingStop();
  }
}
