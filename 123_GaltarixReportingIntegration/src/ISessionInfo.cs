/*
 * Identifies the source of reports: module, station, site, user, machine and app, plus the product
 * and user type enums.
 */
namespace Galtarix.Reporting.Integration
{
	public interface ISessionInfo
	{
        string ModuleName { get; set; }
		string ModuleId { get; set; }
		string Station { get; set; }
        string SiteName { get; set; }
		int SiteId { get; set; }
        string UserId { get; set; }
        string UserName { get; set; }
		string MachineName { get; set; }
		string AppId { get; set; }
        ProductID ProductId { get; set; }
        ReportingUserType UserType { get; set; }
    }
}
