using System.IO;
using System.IO.Pipes;
using System.Text;

namespace Galtarix.NLP.Salience.Server
{
    public class NamedPipeChannel : ICommunicationChannel
    {
        private readonly NamedPipeServerStream _serverStream;

        public NamedPipeChannel(string pipeName)
        {
            // Message mode lets ReadRequest rely on IsMessageComplete to find where one request
            // ends, so each write is one message.
            _serverStream = new NamedPipeServerStream(pipeName, PipeDirection.InOut, NamedPipeServerStream.MaxAllowedServerInstances, PipeTransmissionMode.Message);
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
            // Blocks until the client has read everything written, so a response is fully
            // delivered before the next read or a process exit.
            _serverStream.WaitForPipeDrain();
        }

        public string ReadRequest()
        {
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
