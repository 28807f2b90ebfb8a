namespace Galtarix.Cascade.Project
{
	/// <summary>
	/// Values start at 0 and follow declaration order, which the engine relies on across the
	/// interop boundary.
	/// </summary>
	public enum CscDatabaseFieldType
	{
		CscDatabaseFieldTypeDefault,
		CscDatabaseFieldTypeDate,
		CscDatabaseFieldTypeNotOnDocument
	}
}
