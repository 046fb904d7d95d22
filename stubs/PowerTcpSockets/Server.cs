// Stand-in for Dart.PowerTCP.Sockets.Server (PowerTCP Sockets for .NET): a listening component that
// raises Connection on a thread-pool thread for each accepted client, over System.Net.Sockets.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace Dart.PowerTCP.Sockets
{
    public delegate void ConnectionEventHandler(object sender, ConnectionEventArgs e);

    public class ConnectionEventArgs : EventArgs
    {
        internal ConnectionEventArgs(Tcp tcp)
        {
            Tcp = tcp;
        }

        public Tcp Tcp { get; }
    }

    public class Server : Component
    {
        private Socket listener;
        private readonly List<Tcp> connections = new List<Tcp>();

        public Server(IContainer container)
        {
            container.Add(this);
        }

        // Raised on the thread that called Listen, Close, Abort or Dispose.
        public event EventHandler ActiveChanged;

        // Raised on a thread-pool thread for each accepted client; the connection is closed when the
        // handler returns.
        public event ConnectionEventHandler Connection;

        // The designer's editor object (the form sets it to the component itself).
        public object Editor { get; set; }

        public bool Active => listener != null;

        public IPEndPoint LocalEndPoint => (IPEndPoint)listener?.LocalEndPoint;

        public void Listen(int port) => Listen(IPAddress.Any, port);

        public void Listen(string address, int port) => Listen(IPAddress.Parse(address), port);

        private void Listen(IPAddress address, int port)
        {
            var socket = new Socket(address.AddressFamily, SocketType.Stream, ProtocolType.Tcp);
            try
            {
                // Lets Open follow Close at once while closed connections wait in TIME_WAIT.
                socket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
                socket.Bind(new IPEndPoint(address, port));
                socket.Listen(100);
            }
            catch
            {
                socket.Close();
                throw;
            }
            listener = socket;
            new Thread(() => AcceptLoop(socket)) { IsBackground = true, Name = "Server accept" }.Start();
            ActiveChanged?.Invoke(this, EventArgs.Empty);
        }

        private void AcceptLoop(Socket socket)
        {
            while (true)
            {
                Socket client;
                try { client = socket.Accept(); }
                catch (SocketException) { return; }
                catch (ObjectDisposedException) { return; }
                ThreadPool.QueueUserWorkItem(_ => Serve(client));
            }
        }

        private void Serve(Socket client)
        {
            Tcp tcp;
            try { tcp = new Tcp(client); }
            catch (SocketException) { client.Close(); return; }
            lock (connections) connections.Add(tcp);
            try
            {
                Connection?.Invoke(this, new ConnectionEventArgs(tcp));
            }
            finally
            {
                lock (connections) connections.Remove(tcp);
                tcp.Close();
            }
        }

        // Stops listening; connected clients are served on.
        public void Close()
        {
            Socket socket = listener;
            if (socket == null) return;
            listener = null;
            socket.Close();
            ActiveChanged?.Invoke(this, EventArgs.Empty);
        }

        // Stops listening and closes every connection.
        public void Abort()
        {
            Close();
            Tcp[] open;
            lock (connections) open = connections.ToArray();
            foreach (Tcp tcp in open) tcp.Close();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Abort();
            base.Dispose(disposing);
        }
    }
}
