// Stand-in for Dart.PowerTCP.Sockets.Tcp (PowerTCP Sockets for .NET): one accepted TCP connection,
// over System.Net.Sockets.Socket.
using System.Net;
using System.Net.Sockets;

namespace Dart.PowerTCP.Sockets
{
    public class Tcp
    {
        private readonly Socket socket;
        private volatile bool closed;

        internal Tcp(Socket socket)
        {
            this.socket = socket;
            RemoteEndPoint = (IPEndPoint)socket.RemoteEndPoint;
            Stream = new SegmentedStream(new NetworkStream(socket, false));
        }

        public SegmentedStream Stream { get; }

        public IPEndPoint RemoteEndPoint { get; }

        // False once closed here, or once the peer has closed (a read met the end of data) or failed.
        public bool Connected => !closed && !Stream.Ended && socket.Connected;

        public int Send(byte[] buffer, int offset, int size, SocketFlags socketFlags)
        {
            int sent = 0;
            while (sent < size)
                sent += socket.Send(buffer, offset + sent, size - sent, socketFlags);
            return sent;
        }

        // Sends the text in the single-byte code page the reads use.
        public int Send(string data)
        {
            byte[] bytes = SegmentedStream.Ansi.GetBytes(data);
            return Send(bytes, 0, bytes.Length, SocketFlags.None);
        }

        public void Close()
        {
            if (closed) return;
            closed = true;
            try { socket.Shutdown(SocketShutdown.Both); } catch (SocketException) { }
            socket.Close();
        }
    }
}
