using Galtarix.Reporting.Integration.DTO.Interfaces;

namespace Galtarix.Reporting.Integration
{
	/// <summary>
	/// Internal bridge from a field to its transfer object.
	/// </summary>
	interface IFieldInternal
	{
		/// <summary>
		/// Return the DataTransfer object.
		/// Implementers are strongly advised to hide this method from external assemblies.
		/// </summary>
		IStatusKcDocField __GetInternalObject();
	}
}
