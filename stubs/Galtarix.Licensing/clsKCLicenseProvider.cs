// Stand-in for clsKCLicenseProvider of the maker's older licensing library Galtarix.Licensing, the
// module licensing through the licence server. There is no licence server here: it always refuses
// (it does not initialize, is not in evaluation mode and holds no volume).
namespace Galtarix.Licensing
{
    public class clsKCLicenseProvider : ILicenseProvider
    {
        public bool Init() => false;
        public void CleanupLicensing() { }
        public bool IsEvaluationMode() => false;
        public bool VolumeLicenseExists(int volumeId) => false;
        public long UseVolumeLicense(int volumeId, long useVolume) => 0;
    }
}
