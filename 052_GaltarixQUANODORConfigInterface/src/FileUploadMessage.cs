using System.IO;
using System.ServiceModel;

namespace Galtarix.QUANODOR.ConfigInterface
{
  [MessageContract]
  /// <summary>
  /// This class describes the message contract for uploading a selected database zip file
  /// </summary>
  public class FileUploadMessage
  {
		public FileUploadMessage(string fileName, string databaseName)
		{
			Filename = fileName;
			DatabaseName = databaseName;
		}

		public FileUploadMessage()
		{
		}

		/// <summary>
		/// Headers travel with the streamed upload, and the stream is the only body member.
		/// </summary>
		[MessageHeader]
		public string Filename { get; private set; }

		[MessageHeader]
		public string DatabaseName { get; private set; }

		/// <summary>
		/// Must be the only body member for streamed transfer. The receiver reads it and is
		/// expected to close it.
		/// </summary>
		[MessageBodyMember]
		public Stream FileStream;
  }
}
