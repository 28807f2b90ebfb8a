// Stand-in for LicenseType of the maker's licensing library Galtarix.Mailroom.Licensing: the kind
// of a licence, which the designer stores as a number in its registry licence.
namespace Galtarix.Mailroom.Licensing
{
    public enum LicenseType
    {
        LicenseNone = 0,
        LicenseDemo = 1,
        LicenseEvaluation = 2,
        LicensePermanent = 3,
        LicenseTitle = 4,
        LicenseCapture = 5
    }
}
