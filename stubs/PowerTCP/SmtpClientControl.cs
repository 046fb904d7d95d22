// Stands in for the PowerTCP SMTP ActiveX control (SmtpClientCtrl._DSmtpClient), handing the work
// on to MailKit's SmtpClient. Calls are always blocking; methods return 0 on success, otherwise the
// code that is also left in LastError, with ResultString telling why.
namespace PowerTCP
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Net.Sockets;
    using MailKit.Security;
    using MimeKit;

    public class SmtpClientControl : SmtpClientCtrl._DSmtpClient
    {
        private MailKit.Net.Smtp.SmtpClient smtp;

        public short Action { get; set; }
        public string Address { get; set; }
        public bool Blocking { get; set; } = true;
        public bool Connected { get => smtp != null && smtp.IsConnected; set { } }
        public string DateStamp { get; set; }
        public bool Debug { get; set; }
        public string Domain { get; set; }
        public short Handle { get; set; }
        public string HostAddress { get; set; }
        public string HostName { get; set; }
        public bool IsBlocked { get; set; }
        public bool IsClosed { get; set; }
        public bool IsWritable { get; set; }
        public short LastError { get; set; }
        public string LocalAddress { get; set; }
        public string LocalName { get; set; }
        public short RemotePort { get; set; } = 25;
        public string RemoteService { get; set; }
        public short ResultCode { get; set; }
        public string ResultString { get; set; } = "";
        public short Socket { get; set; }
        public string SendData { get; set; }
        public short SendLen { get; set; }
        public short State { get; set; }
        public short Timeout { get; set; }
        public string Vendor { get; set; }
        public string Version { get; set; }
        public string Recipient { get; set; }
        public bool AutoResolve { get; set; }
        public string Library { get; set; }
        public short SocketError { get; set; }
        public bool Trace { get; set; }
        public string TraceFile { get; set; }
        public int TraceFlags { get; set; }
        public string FileName { get; set; }
        public bool Extended { get; set; }
        public bool ReturnReceipt { get; set; }
        public string Password { get; set; }
        public string UserName { get; set; }
        public bool Secure { get; set; }
        public SmtpClientCtrl.enumSecureCipher SecureCipher { get; set; }
        public SmtpClientCtrl.enumSecureHash SecureHash { get; set; }
        public SmtpClientCtrl.enumSecureKeyExchange SecureKeyExchange { get; set; }
        public SmtpClientCtrl.enumSecureProtocol SecureProtocol { get; set; }
        public short CipherStrength { get; set; }
        public short HashStrength { get; set; }
        public string CertificateIssued { get; set; }
        public string CertificateExpires { get; set; }
        public string CertificateIssuer { get; set; }
        public string CertificateSubject { get; set; }
        public SmtpClientCtrl.enumCertificateStatus CertificateStatus { get; set; }
        public int MessageSize { get; set; }

        /// <summary>
        /// Opens the session with HostName:RemotePort and, when Extended is set and UserName is
        /// given, logs in with UserName and Password.
        /// </summary>
        public short Connect()
        {
            try
            {
                Close(false);
                smtp = new MailKit.Net.Smtp.SmtpClient();
                smtp.Connect(HostName, RemotePort, SecureSocketOptions.None);
                if (Extended && !string.IsNullOrEmpty(UserName))
                {
                    smtp.Authenticate(UserName, Password ?? "");
                }
                return Done("");
            }
            catch (Exception ex)
            {
                return Fail(ex);
            }
        }

        /// <summary>
        /// Sends the message file as it is, with From as the envelope sender and each address in
        /// Recpient (a list separated by commas or semicolons) as an envelope recipient.
        /// </summary>
        public short SendMessage(string From, string Recpient, string FileName)
        {
            if (smtp == null || !smtp.IsConnected)
            {
                return Fail(10057, ("Not connected. " + ResultString).Trim());
            }
            try
            {
                MailboxAddress sender = Mailboxes(From).FirstOrDefault();
                List<MailboxAddress> recipients = Mailboxes(Recpient);
                if (sender == null || recipients.Count == 0)
                {
                    throw new FormatException("No address in '" + (sender == null ? From : Recpient) + "'");
                }
                MimeMessage message = MimeMessage.Load(FileName);
                return Done(smtp.Send(message, sender, recipients));
            }
            catch (Exception ex)
            {
                return Fail(ex);
            }
        }

        /// <summary>
        /// Disconnect and Reset keep ResultString and LastError, so the reason for a failed send
        /// can still be read after the session is closed.
        /// </summary>
        public short Disconnect()
        {
            try
            {
                Close(true);
                return 0;
            }
            catch (Exception ex)
            {
                return Fail(ex);
            }
        }

        /// <summary>
        /// Drops any session without QUIT and puts the connection settings back to their defaults.
        /// </summary>
        public short Reset()
        {
            try
            {
                Close(false);
            }
            catch (Exception)
            {
            }
            HostName = "";
            RemotePort = 25;
            UserName = "";
            Password = "";
            Extended = false;
            Blocking = true;
            return 0;
        }

        public short AddressMail() => throw new NotSupportedException();
        public short AddRecipient(string Recipient) => throw new NotSupportedException();
        public short AppendMessage(string FileName) => throw new NotSupportedException();
        public void AboutBox() => throw new NotSupportedException();
        public short Authenticate(string UserName, string Password) => throw new NotSupportedException();
        public short SendMail() => throw new NotSupportedException();
        public void Cancel() => throw new NotSupportedException();
        public bool Expand(ref string Recipient) => throw new NotSupportedException();
        public bool Verify(ref string Recipient) => throw new NotSupportedException();
        public short Write(ref string Buffer, short Length) => throw new NotSupportedException();
        public short WriteBytes(object Value, object Length) => throw new NotSupportedException();

        private static List<MailboxAddress> Mailboxes(string text)
        {
            InternetAddressList list;
            return InternetAddressList.TryParse(text ?? "", out list) ? list.Mailboxes.ToList() : new List<MailboxAddress>();
        }

        private void Close(bool quit)
        {
            MailKit.Net.Smtp.SmtpClient client = smtp;
            smtp = null;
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

        private short Done(string result)
        {
            ResultString = result ?? "";
            LastError = 0;
            return 0;
        }

        /// <summary>
        /// The code is the server's reply code when it refused, the Windows Sockets code when the
        /// network failed (10061 refused, 10060 timed out), else 1.
        /// </summary>
        private short Fail(Exception ex)
        {
            SocketException socket = ex as SocketException ?? ex.InnerException as SocketException;
            short code = 1;
            if (ex is MailKit.Net.Smtp.SmtpCommandException)
            {
                code = (short)((MailKit.Net.Smtp.SmtpCommandException)ex).StatusCode;
            }
            else if (ex is AuthenticationException)
            {
                code = 535;
            }
            else if (socket != null)
            {
                code = (short)socket.SocketErrorCode;
            }
            else if (ex is TimeoutException || ex is OperationCanceledException)
            {
                code = 10060;
            }
            return Fail(code, ex.Message);
        }

        private short Fail(short code, string reason)
        {
            ResultString = reason;
            LastError = code;
            return code;
        }
    }
}
