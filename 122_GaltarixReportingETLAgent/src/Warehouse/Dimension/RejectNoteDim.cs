namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
	using Galtarix.Reporting.ETLAgent.DataAccess;
	using Galtarix.Reporting.ETLAgent.Logging;
	using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

	/// <summary>
	/// Typed class NOTE and REJECT NOTE Dimension table
	/// </summary>
	internal class RejectNoteDim : RejectNoteDimBase
	{
	}
}
