/*
 * Reports whether the license check passes and whether it is an evaluation license.
 */
namespace Galtarix.Reporting.ETLAgent.Licensing
{
    interface ILicenseProvider
    {
        bool   IsLicenseOk();
        bool   IsEvalLicense { get; }
    }
}
