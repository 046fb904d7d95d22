// Stands in for the PowerTCP POP3 ActiveX control (PopClientCtrl._DPopClient), handing the work on
// to MailKit's Pop3Client. Calls are always blocking; methods return 0 on success, otherwise the
// code that is also left in LastError (26725 when the server refuses the login), with ResultString
// telling why. Message numbers start at 1, as in POP3.
namespace PowerTCP
{
    using System;
    using System.IO;
    using System.Net.Sockets;
    using System.Text;
    using MailKit.Net.Pop3;
    using MailKit.Security;

    public class PopClientControl : PopClientCtrl._DPopClient
    {
        /// <summary>
        /// Returned by Connect when the server refuses the user name or password.
        /// </summary>
        private const short LoginRefused = 26725;

        private static readonly Encoding Bytes = Encoding.GetEncoding(1252);
        private Pop3Client pop;
        private byte[] received = new byte[0];
        private int position;

        public short Action { get; set; }
        public bool Connected { get; set; }
        public bool Debug { get; set; }
        public short Handle { get; set; }
        public string HostAddress { get; set; }
        public string HostName { get; set; }
        public bool IsBlocked { get; set; }
        public bool IsClosed { get; set; }
        public bool IsReadable { get; set; }
        public short LastError { get; set; }
        public bool LineBreak { get; set; }
        public string LocalAddress { get; set; }
        public string LocalName { get; set; }
        public short Message { get; set; }
        public short MessageCount { get; set; }
        public int MessageSize { get; set; }
        public string Password { get; set; }

        /// <summary>
        /// The next RecvLen bytes (all that is left when RecvLen is 0) of the data the last
        /// GetHeader or GetMessage received, one character a byte; "" once all has been read.
        /// </summary>
        public string RecvData
        {
            get
            {
                int length = Math.Min(RecvLen > 0 ? RecvLen : int.MaxValue, received.Length - position);
                string data = Bytes.GetString(received, position, length);
                position += length;
                return data;
            }
            set => throw new NotSupportedException();
        }

        public short RecvLen { get; set; }
        public short RecvNext { get; set; }
        public short RemotePort { get; set; } = 110;
        public short ResultCode { get; set; }
        public string ResultString { get; set; } = "";
        public short Socket { get; set; }
        public short State { get; set; }
        public short Timeout { get; set; }
        public string Username { get; set; }
        public string Vendor { get; set; }
        public string Version { get; set; }
        public string RemoteService { get; set; }
        public bool AutoResolve { get; set; }
        public string Library { get; set; }
        public bool Binary { get; set; }
        public bool Blocking { get; set; } = true;
        public short SocketError { get; set; }
        public string Command { get; set; }
        public bool MultiLine { get; set; }
        public bool Trace { get; set; }
        public string TraceFile { get; set; }
        public int TraceFlags { get; set; }
        public string FileName { get; set; }
        public string SendData { get; set; }
        public short SendLen { get; set; }
        public short LastMessage { get; set; }
        public int MailboxSize { get; set; }
        public string MessageFrom { get; set; }
        public string MessageID { get; set; }
        public string NewPassword { get; set; }
        public string HeaderField { get; set; }
        public string HeaderValue { get; set; }
        public bool Secure { get; set; }
        public PopClientCtrl.enumSecureCipher SecureCipher { get; set; }
        public PopClientCtrl.enumSecureHash SecureHash { get; set; }
        public PopClientCtrl.enumSecureKeyExchange SecureKeyExchange { get; set; }
        public PopClientCtrl.enumSecureProtocol SecureProtocol { get; set; }
        public short CipherStrength { get; set; }
        public short HashStrength { get; set; }
        public string CertificateIssued { get; set; }
        public string CertificateExpires { get; set; }
        public string CertificateIssuer { get; set; }
        public string CertificateSubject { get; set; }
        public PopClientCtrl.enumCertificateStatus CertificateStatus { get; set; }
        public int SecurityOptions { get; set; }

        /// <summary>
        /// Opens the session with HostName:RemotePort, logs in with Username and Password and sets
        /// MessageCount.
        /// </summary>
        public short Connect()
        {
            try
            {
                Close(false);
                pop = new Pop3Client();
                pop.Connect(HostName, RemotePort, SecureSocketOptions.None);
                pop.Authenticate(Username ?? "", Password ?? "");
                MessageCount = (short)pop.Count;
                return Done();
            }
            catch (Exception ex)
            {
                return Fail(ex);
            }
        }

        /// <summary>
        /// Receives the message's header for reading through RecvData.
        /// </summary>
        public short GetHeader(short MessageID) => Receive(MessageID, true);

        public short GetMessage(short MessageID) => Receive(MessageID, false);

        /// <summary>
        /// Writes the message, as the server sends it, to FileName.
        /// </summary>
        public short StoreMessage(short MessageID, string FileName)
        {
            try
            {
                using (Stream message = Session.GetStream(MessageID - 1))
                using (FileStream file = File.Create(FileName))
                {
                    message.CopyTo(file);
                }
                return Done();
            }
            catch (Exception ex)
            {
                return Fail(ex);
            }
        }

        /// <summary>
        /// Marks the message for deletion; the server deletes it when Disconnect ends the session.
        /// </summary>
        public short DeleteMessage(short MessageID)
        {
            try
            {
                Session.DeleteMessage(MessageID - 1);
                return Done();
            }
            catch (Exception ex)
            {
                return Fail(ex);
            }
        }

        public short Disconnect()
        {
            try
            {
                Close(true);
                return Done();
            }
            catch (Exception ex)
            {
                return Fail(ex);
            }
        }

        public short Read(ref string Buffer, short Length) => throw new NotSupportedException();
        public short Cancel() => throw new NotSupportedException();
        public short Write(ref string Buffer, short Length) => throw new NotSupportedException();
        public short ReadBytes(object Value, object Length) => throw new NotSupportedException();
        public short WriteBytes(object Value, object Length) => throw new NotSupportedException();
        public short Reset() => throw new NotSupportedException();
        public short ChangePassword(string OldPassword, string NewPassword) => throw new NotSupportedException();
        public short SendMessage(string FileName) => throw new NotSupportedException();
        public void AboutBox() => throw new NotSupportedException();

        private short Receive(short MessageID, bool headersOnly)
        {
            try
            {
                using (Stream message = Session.GetStream(MessageID - 1, headersOnly))
                using (MemoryStream data = new MemoryStream())
                {
                    message.CopyTo(data);
                    received = data.ToArray();
                }
                position = 0;
                return Done();
            }
            catch (Exception ex)
            {
                received = new byte[0];
                position = 0;
                return Fail(ex);
            }
        }

        private Pop3Client Session => pop ?? throw new InvalidOperationException("Not connected to a POP3 server.");

        private void Close(bool quit)
        {
            Pop3Client client = pop;
            pop = null;
            if (client != null)
            {
                using (client)
                {
                    if (client.IsConnected)
                    {
                        client.Disconnect(quit);
                    }
                }
            }
        }

        private short Done()
        {
            ResultString = "";
            LastError = 0;
            return 0;
        }

        /// <summary>
        /// The code is 26725 for a refused login, the Windows Sockets code when the network failed
        /// (10061 refused, 10060 timed out), else 1.
        /// </summary>
        private short Fail(Exception ex)
        {
            SocketException socket = ex as SocketException ?? ex.InnerException as SocketException;
            short code = 1;
            if (ex is AuthenticationException)
            {
                code = LoginRefused;
            }
            else if (socket != null)
            {
                code = (short)socket.SocketErrorCode;
            }
            else if (ex is TimeoutException || ex is OperationCanceledException)
            {
                code = 10060;
            }
            ResultString = ex.Message;
            LastError = code;
            return code;
        }
    }
}
