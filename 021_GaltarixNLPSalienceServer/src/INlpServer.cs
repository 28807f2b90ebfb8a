/*
 * Contract for a server that answers NLP requests and runs its serving loop.
 */
using Galtarix.NLP.Interface;

namespace Galtarix.NLP.Salience.Server
{
    public interface INlpServer
    {
        NlpResponse ProcessMessage(NlpRequest request);
        void Run();
    }
}
