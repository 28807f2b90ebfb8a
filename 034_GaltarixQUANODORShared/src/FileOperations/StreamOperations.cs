/*
 * Copies one stream into another in 4096-byte chunks and can rewind both afterwards.
 * CopyWholeStream first rewinds the input, so the copy starts at its beginning.
 */
using System.IO;

namespace Galtarix.QUANODOR.Shared.FileOperations
{
    public static class StreamOperations
    {
        public static void CopyStream(Stream inputStream, Stream outputStream, bool setBackStreamPositionToStartAfterward)
        {
            int read;
            int flushCounter = 0;
            var buffer = new byte[4096];

            // Reading starts at the input's current position and stops when Read returns 0. The
            // output is flushed every 20 chunks, about 80 KB, and once more at the end.
            while ((read = inputStream.Read(buffer, 0, 4096)) > 0)
            {
                outputStream.Write(buffer, 0, read);
                flushCounter++;
                if (flushCounter == 20)
                {
                    outputStream.Flush();
                    flushCounter = 0;
                }
            }
            outputStream.Flush();

            if(setBackStreamPositionToStartAfterward)
            {
                // Rewinding needs both streams to be seekable.
                inputStream.Position = 0;
                outputStream.Position = 0;
            }
        }

        public static void CopyWholeStream(Stream inputStream, Stream outputStream, bool setBackStreamPositionToStartAfterward)
        {
            inputStream.Position = 0;
            CopyStream(inputStream, outputStream, setBackStreamPositionToStartAfterward);
        }
    }
}
