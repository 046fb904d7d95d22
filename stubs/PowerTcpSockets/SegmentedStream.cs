// Stand-in for Dart.PowerTCP.Sockets.SegmentedStream (PowerTCP Sockets for .NET): a stream that reads
// up to a delimiter and writes with find/replace, over any System.IO.Stream.
using System;
using System.IO;
using System.Text;

namespace Dart.PowerTCP.Sockets
{
    public class SegmentedStream : Stream
    {
        // The single-byte code page the string reads use, so every byte maps to one character and back.
        internal static readonly Encoding Ansi = Encoding.GetEncoding(1252);

        private readonly Stream inner;
        private byte[] buf = new byte[4096];
        private int bufPos, bufLen;
        internal bool Ended; // the inner stream returned 0 bytes (end of data, or the peer closed)

        public SegmentedStream(Stream stream)
        {
            inner = stream;
        }

        // Bytes read from the inner stream and not yet handed out.
        public int Available => bufLen - bufPos;

        // Reads into buffer up to and including token. found tells whether the token was met; if not,
        // the count excludes the last token.Length - 1 bytes, which are still in buffer at the end of the
        // data and are kept back for the next read otherwise (they may begin the token).
        public int Read(byte[] buffer, byte[] token, ref bool found)
        {
            bool end;
            int n = ReadToken(buffer, buffer.Length, token, out found, out end);
            return found ? n : n - (token.Length - 1);
        }

        // Reads a segment ending with delimiter (included) of at most maxLength bytes. found is False
        // when maxLength bytes came without the delimiter (the rest follows in the next read) or the
        // data ended.
        public string Read(string delimiter, int maxLength, ref bool found)
        {
            byte[] token = Ansi.GetBytes(delimiter);
            byte[] data = new byte[maxLength];
            bool end;
            int n = ReadToken(data, maxLength, token, out found, out end);
            if (!found && !end) n -= token.Length - 1;
            return Ansi.GetString(data, 0, n);
        }

        // Copies to dest the bytes up to and including token, at most max. On a miss before max the
        // last token.Length - 1 bytes are copied but stay unread, unless the data ended.
        private int ReadToken(byte[] dest, int max, byte[] token, out bool found, out bool end)
        {
            found = false;
            end = false;
            int scanned = 0;
            while (true)
            {
                int limit = Math.Min(Available, max);
                int at = IndexOf(buf, bufPos + Math.Max(0, scanned - token.Length + 1), bufPos + limit, token);
                if (at >= 0)
                {
                    found = true;
                    return Take(dest, at + token.Length - bufPos, 0);
                }
                scanned = limit;
                if (limit == max)
                    return Take(dest, max, token.Length - 1);
                if (!Fill(max))
                {
                    end = true;
                    return Take(dest, Available, 0);
                }
            }
        }

        // Copies count bytes to dest and consumes all but keep of them.
        private int Take(byte[] dest, int count, int keep)
        {
            if (count <= 0) return 0;
            Buffer.BlockCopy(buf, bufPos, dest, 0, count);
            bufPos += Math.Max(0, count - keep);
            return count;
        }

        private static int IndexOf(byte[] data, int from, int to, byte[] token)
        {
            if (token.Length == 0) return -1;
            for (int i = from; i <= to - token.Length; i++)
            {
                int j = 0;
                while (j < token.Length && data[i + j] == token[j]) j++;
                if (j == token.Length) return i;
            }
            return -1;
        }

        // Reads more from the inner stream so the buffer can hold want bytes; false at the end of data.
        private bool Fill(int want)
        {
            if (bufPos > 0)
            {
                Buffer.BlockCopy(buf, bufPos, buf, 0, Available);
                bufLen -= bufPos;
                bufPos = 0;
            }
            if (buf.Length < want || bufLen == buf.Length)
                Array.Resize(ref buf, Math.Max(want, buf.Length * 2));
            int n = inner.Read(buf, bufLen, buf.Length - bufLen);
            if (n <= 0)
            {
                Ended = true;
                return false;
            }
            bufLen += n;
            return true;
        }

        // Writes count bytes of buffer from offset, with each occurrence of find replaced by replace.
        public void Write(byte[] buffer, byte[] find, byte[] replace, int offset, int count)
        {
            int end = offset + count, start = offset, at;
            while ((at = IndexOf(buffer, start, end, find)) >= 0)
            {
                inner.Write(buffer, start, at - start);
                inner.Write(replace, 0, replace.Length);
                start = at + find.Length;
            }
            inner.Write(buffer, start, end - start);
        }

        public override int Read(byte[] buffer, int offset, int count)
        {
            if (Available == 0)
            {
                int n = inner.Read(buffer, offset, count);
                if (n <= 0 && count > 0) Ended = true;
                return n;
            }
            int c = Math.Min(count, Available);
            Buffer.BlockCopy(buf, bufPos, buffer, offset, c);
            bufPos += c;
            return c;
        }

        public override void Write(byte[] buffer, int offset, int count) => inner.Write(buffer, offset, count);
        public override void Flush() => inner.Flush();

        // The inner stream's position (ahead of what was read by Available); setting it drops the
        // bytes read ahead.
        public override long Position
        {
            get => inner.Position;
            set
            {
                inner.Position = value;
                bufPos = bufLen = 0;
            }
        }

        public override long Length => inner.Length;
        public override bool CanRead => inner.CanRead;
        public override bool CanSeek => inner.CanSeek;
        public override bool CanWrite => inner.CanWrite;

        public override long Seek(long offset, SeekOrigin origin)
        {
            bufPos = bufLen = 0;
            return inner.Seek(offset, origin);
        }

        public override void SetLength(long value) => inner.SetLength(value);
    }
}
