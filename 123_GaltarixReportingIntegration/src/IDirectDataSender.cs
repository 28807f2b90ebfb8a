/*
 * Sends a named function's encrypted bytes with a compression flag; the shorter overload is
 * obsolete.
 */
using System;

namespace Galtarix.Reporting.Integration
{
	public interface IDirectDataSender
	{
		void SendData(string functionName, byte[] encryptedData, bool isCompressed);

		[Obsolete("Use overloaded SendData. This method will throw NotImplentedException")]
		void SendData(string functionName, byte[] encryptedData);
	}
}
