/*
 * Describes a settable numeric type, string value and string version.
 */
namespace Galtarix.Reporting.Integration
{
    public interface IAdminParam
    {
        int ParamType { get; set; }

        string ParamValue { get; set; }

        string ParamVersion { get; set; }
    }
}
