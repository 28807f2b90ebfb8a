/*
 * Reads license details, and checks or decrements a volume by integer code, each returning a
 * LicensingVolume.
 */
namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    public interface ILicensingService
    {
        LicenseInfo GetLicenseConnectionInfo();
        LicensingVolume CheckVolumeAvailability(int code);
        LicensingVolume DecrementVolume(int code, long units);
    }
}
