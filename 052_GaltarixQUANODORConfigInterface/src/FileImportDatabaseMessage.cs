using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;

namespace Galtarix.QUANODOR.ConfigInterface
{
	/// <summary>
	/// This class describes the message contract for importing a selected database zip file
	/// </summary>
	[MessageContract]
	public class FileImportDatabaseMessage
	{
		/// <summary>
		/// The settings and password travel as SOAP headers, because a streamed message may hold
		/// only the stream in its body.
		/// </summary>
		[MessageHeader]
    public List<ImportDatabaseSettings> DatabaseSettings { get; set; }

		[MessageHeader]
		public string Password { get; set; }

		[MessageBodyMember]
		public Stream FileStream;

		[MessageHeader]
		public Guid MasterIdentifier { get; set; }

		public FileImportDatabaseMessage()
		{
      // Every header defaults to a non-null value. MasterIdentifier defaults to Guid.Empty.
      DatabaseSettings = new List<ImportDatabaseSettings>();
			Password = string.Empty;
			FileStream = null;
			MasterIdentifier = new Guid();
		}
	}
}
