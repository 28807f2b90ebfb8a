/*
 * An insert packet whose FunctionName, Data and IsCompressed become one row written by
 * TAEnvSender.InsertToWsa.
 */
using System;

namespace Galtarix.Reporting.Integration.Internal
{
	[Serializable]
	class InsertPackedData : PackedData
	{
		public InsertPackedData()
		{
			FunctionName = null;
			AppId = null;
			Data = null;
			IsCompressed = false;
		}

		public string FunctionName { get; set; }
		public string AppId { get; set; }
		public Byte[] Data { get; set; }
		public bool IsCompressed { get; set; }

	}
}
