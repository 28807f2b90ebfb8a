using System;
using System.Net;
using System.Net.Sockets;

/// <summary>
/// A free TCP port of this machine, held for a test's server until the server listens there. A port that is only picked
/// (bound to port 0 and closed) can be given to another socket before the server opens it, the test assemblies running
/// side by side. Here a socket stays bound to it on every address (as Mono's WCF hosts listen), not listening: Linux then
/// gives the port neither to another bind to port 0 nor to an outgoing connection, while the server binds it beside that
/// socket (Mono sets SO_REUSEADDR on every TCP socket, and Linux lets two such sockets share a port as long as the other
/// one does not listen). Disposed once the server listens.
/// </summary>
internal sealed class ReservedPort : IDisposable
{
    private readonly Socket _socket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);

    public ReservedPort()
    {
        _socket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
        _socket.Bind(new IPEndPoint(IPAddress.Any, 0));
        Port = ((IPEndPoint)_socket.LocalEndPoint).Port;
    }

    public int Port { get; }

    public void Dispose()
    {
        _socket.Close();
    }
}
