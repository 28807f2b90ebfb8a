// Stand-in for ILicenseProvider of the maker's older licensing library Galtarix.Licensing: the
// module licensing contract that the server charges its page volumes through, and that the
// extraction server's toolkit licensing takes (a test may hand in its own).
namespace Galtarix.Licensing
{
    public interface ILicenseProvider
    {
        bool Init();
        void CleanupLicensing();
        bool IsEvaluationMode();
        bool VolumeLicenseExists(int volumeId);
        long UseVolumeLicense(int volumeId, long useVolume);
    }
}
