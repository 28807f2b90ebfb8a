/*
 * Two user types numbered from 1, so a default value of zero matches neither.
 */
namespace Galtarix.Reporting.Integration
{
    public enum ReportingUserType
    {
        WindowsUser = 1,
        TAWorker = 2
    }
}
