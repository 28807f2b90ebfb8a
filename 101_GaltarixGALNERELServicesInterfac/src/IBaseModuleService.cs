using System.ServiceModel;

namespace Galtarix.GALNEREL.Services.Interface
{
	/// <summary>
	/// Base of the web client's module service contracts (validation, verification); WCF takes the operations of
	/// a contract's base interfaces only from service contracts.
	/// </summary>
	[ServiceContract]
	public interface IBaseModuleService
	{
	}
}
