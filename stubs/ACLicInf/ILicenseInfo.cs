// Stand-in for ACLicInf.ILicenseInfo from the maker's licence-interface assembly, which is not
// part of this repository. Galtarix.SAL.Inf.SALicenseInfo implements it; no code here calls a
// member through the interface, so it declares none.
namespace ACLicInf
{
    public interface ILicenseInfo
    {
    }
}
