// Stand-in for the HTTP mail library's MailClient and its web-mail service: the service keeps one
// mailbox folder per user under a root folder (environment variable BELVODEX_WEBMAIL_ROOT, else
// "webmail" beside the program): <root>/<user>/passwd holds the password, inbox/ the messages,
// deleted/ and sent/ what was deleted and sent.
using System;
using System.Collections;
using System.IO;
using System.Linq;
using System.Text;
using MimeKit;

namespace WebMail
{
    public class MailClient
    {
        private static readonly Encoding Ansi = Encoding.GetEncoding(1252);
        private string box;

        private static string Root =>
            Environment.GetEnvironmentVariable("BELVODEX_WEBMAIL_ROOT") is string root && root.Length > 0
                ? root
                : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "webmail");

        // Logs in to the user's mailbox; throws when the mailbox is unknown or the password is wrong.
        public void Connect(string username, string password)
        {
            box = null;
            string dir = Path.Combine(Root, username);
            string passwd = Path.Combine(dir, "passwd");
            if (username.Length == 0 || Path.GetFileName(username) != username || !File.Exists(passwd))
                throw new UnauthorizedAccessException("Web mail login failed: no mailbox " + username);
            if (File.ReadAllText(passwd).TrimEnd('\r', '\n') != password)
                throw new UnauthorizedAccessException("Web mail login failed: wrong password for " + username);
            box = dir;
        }

        // The messages in the inbox, oldest first.
        public ArrayList LoadInbox()
        {
            var dir = new DirectoryInfo(Folder("inbox"));
            return new ArrayList(dir.GetFiles().OrderBy(f => f.LastWriteTimeUtc).ThenBy(f => f.Name)
                .Select(f => new MailItem(f.FullName)).ToArray());
        }

        // The whole message (headers and body) as text.
        public string LoadMail(MailItem item) => File.ReadAllText(item.File, Ansi);

        // Moves the message to the deleted folder and returns where it went.
        public string deletemail(MailItem item)
        {
            string target = Path.Combine(Folder("deleted"), Path.GetFileName(item.File));
            if (File.Exists(target)) File.Delete(target);
            File.Move(item.File, target);
            return target;
        }

        // Sends a plain text message: a copy goes to the sent folder, and to the recipient's inbox when
        // the service holds a mailbox of that address.
        public void SendMail(string from, string fromname, string to, string subject, string body)
        {
            string sent = Folder("sent");
            var message = new MimeMessage();
            message.From.Add(new MailboxAddress(fromname, from));
            var recipient = MailboxAddress.Parse(to);
            message.To.Add(recipient);
            message.Subject = subject;
            message.Date = DateTimeOffset.Now;
            message.Body = new TextPart("plain") { Text = body };
            string name = DateTime.Now.ToString("yyyyMMddHHmmssfff") + "_" + Guid.NewGuid().ToString("N").Substring(0, 8) + ".eml";
            message.WriteTo(Path.Combine(sent, name));
            string mailbox = Path.Combine(Root, recipient.Address);
            if (Path.GetFileName(recipient.Address) == recipient.Address && File.Exists(Path.Combine(mailbox, "passwd")))
                message.WriteTo(Path.Combine(Directory.CreateDirectory(Path.Combine(mailbox, "inbox")).FullName, name));
        }

        private string Folder(string name)
        {
            if (box == null) throw new InvalidOperationException("Web mail: not connected");
            return Directory.CreateDirectory(Path.Combine(box, name)).FullName;
        }
    }
}
