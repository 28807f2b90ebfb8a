using System;
using System.IO;
using System.IO.Pipes;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Galtarix.NLP.Salience.Server
{
    public class NamedPipeChannel : ICommunicationChannel
    {
        private readonly NamedPipeServerStream _serverStream;
        // Set where the pipe is a byte stream: there a request ends where its JSON text ends.
        private readonly JsonTextReader _byteStreamReader;

        public NamedPipeChannel(string pipeName)
        {
            try
            {
                // Message mode lets ReadRequest rely on IsMessageComplete to find where one request
                // ends, so each write is one message.
                _serverStream = new NamedPipeServerStream(pipeName, PipeDirection.InOut, NamedPipeServerStream.MaxAllowedServerInstances, PipeTransmissionMode.Message);
            }
            catch (PlatformNotSupportedException)
            {
                // Mono on Unix has no message mode: the pipe is a Unix socket, /tmp/CoreFxPipe_<pipeName>.
                _serverStream = new NamedPipeServerStream(pipeName, PipeDirection.InOut, NamedPipeServerStream.MaxAllowedServerInstances, PipeTransmissionMode.Byte);
                _byteStreamReader = new JsonTextReader(new StreamReader(_serverStream, new UTF8Encoding(false), false, 1024, true))
                {
                    SupportMultipleContent = true,
                    DateParseHandling = DateParseHandling.None
                };
            }
        }

        public void WaitForConnection()
        {
            _serverStream.WaitForConnection();
        }

        public void SendResponse(string response)
        {
            var rawResponse = Encoding.UTF8.GetBytes(response);
            _serverStream.Write(rawResponse, 0, rawResponse.Length);
            _serverStream.Flush();
            if (_byteStreamReader != null)
            {
                // A Unix socket keeps what was written readable for the client; there is no drain to wait for.
                return;
            }
            // Blocks until the client has read everything written, so a response is fully
            // delivered before the next read or a process exit.
            _serverStream.WaitForPipeDrain();
        }

        public string ReadRequest()
        {
            if (_byteStreamReader != null)
            {
                if (!_byteStreamReader.Read())
                {
                    throw new IOException("The client closed the pipe.");
                }
                // Text that is no JSON throws here, as its deserializing does after a message.
                return JToken.ReadFrom(_byteStreamReader).ToString(Formatting.None);
            }

            var buffer = new byte[1024];

            using (var ms = new MemoryStream())
            {
                // Requests longer than 1024 bytes arrive over several reads; the loop keeps
                // reading until the message is complete.
                do
                {
                    var readCount = _serverStream.Read(buffer, 0, buffer.Length);

                    ms.Write(buffer, 0, readCount);
                } while (!_serverStream.IsMessageComplete);

                // GetBuffer returns the whole backing array, which can be longer than the data, so
                // the length is capped at ms.Length.
                return Encoding.UTF8.GetString(ms.GetBuffer(), 0, (int)ms.Length);
            }
        }

        public void Dispose()
        {
            _serverStream?.Dispose();
        }
    }
}
