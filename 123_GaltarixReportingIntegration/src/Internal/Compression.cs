/*
 * Compresses and decompresses byte arrays as raw Deflate data with no header. Decompress logs and
 * returns null instead of throwing on bad input.
 */
using System.IO;
using System.IO.Compression;

namespace Galtarix.Reporting.Integration.Internal
{
	class Compression
	{

		public static byte[] Compress(byte[] data)
		{
			using (var srcStream = new MemoryStream(data))
			using (var dstStream = new MemoryStream())
			using (var compress = new DeflateStream(dstStream, CompressionMode.Compress))
			{
				srcStream.CopyTo(compress);
				// Closing flushes the last Deflate block into dstStream; reading ToArray before
				// this would give truncated output.
				compress.Close();
				return dstStream.ToArray();
			}
		}

		public static byte[] Decompress(byte[] data)
		{
			try
			{
				using (var srcStream = new MemoryStream(data))
				using (var dstStream = new MemoryStream())
				using (var decompress = new DeflateStream(srcStream, CompressionMode.Decompress))
				{
					decompress.CopyTo(dstStream);
					decompress.Close();
					return dstStream.ToArray();
				}
			}
			catch (System.Exception exception)
			{
				var message = $"Exception in Decompress: {exception.Message}";
				Reporting.Logger.LogError(typeof(Compression), message);
				Reporting.Logger.LogError(typeof(Compression), exception.StackTrace);
				// Callers receive null, not an exception, when the data cannot be inflated.
				return null;
			}
		}
	}
}
