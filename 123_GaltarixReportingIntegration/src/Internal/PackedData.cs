/*
 * Base packet; BatchActionId and MessagesCount link stored rows to a batch so they can be deleted.
 */
using System;

namespace Galtarix.Reporting.Integration.Internal
{
	[Serializable]
	class PackedData
	{
		public string BatchActionId {get; set;}
		public int? MessagesCount { get; set; }
	}
}
