/*
 * Internal logon and logoff calls, shaped like ISession's, that are hidden outside the assembly.
 */
namespace Galtarix.Reporting.Integration
{
	internal interface IEditInternal
	{
		void Logon(string UserId, string UserName, bool bSuccessfulLogon);
		void Logoff();
    }
}
