/*
 * Declares the settable identity, class, priority, node and classification-group properties of a
 * batch; every member has both a getter and a setter, and implementers provide the storage.
 */
namespace Galtarix.Reporting.Integration
{
	public interface IBatchInfo
	{
		string ActivityInstanceId { get; set; }
		string Id { get; set; }
		string Description { get; set; }
		string Name { get; set; }
		string Class { get; set; }
		string ClassDescription { get; set; }
		int Priority { get; set; }
		string JobId { get; set; }
		/// <summary>
		/// NodeId and EmbeddedProcessCount are short, so they hold only values from -32768 to
		/// 32767.
		/// </summary>
		short NodeId { get; set; }
		short EmbeddedProcessCount { get; set; }
		string ClassificationGroupName { get; set; }
		string ClassificationGroupVersion { get; set; }
		string ClassificationGroupId { get; set; }
		string ClassificationGroupCategoryName { get; set; }
		string ClassificationGroupCategoryId { get; set; }
	};
}
