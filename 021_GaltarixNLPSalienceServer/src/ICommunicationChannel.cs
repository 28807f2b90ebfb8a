/*
 * Contract for a disposable channel that waits for a client, then exchanges request and response
 * strings.
 */
using System;

namespace Galtarix.NLP.Salience.Server
{
    public interface ICommunicationChannel : IDisposable
    {
        void WaitForConnection();
        void SendResponse(string response);
        string ReadRequest();
    }
}
