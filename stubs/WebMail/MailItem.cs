// Stand-in for the HTTP mail library's MailItem: one message in a web-mail inbox (see MailClient).
namespace WebMail
{
    public class MailItem
    {
        internal MailItem(string file)
        {
            File = file;
        }

        // The message file in the mailbox's inbox folder.
        internal string File { get; }
    }
}
