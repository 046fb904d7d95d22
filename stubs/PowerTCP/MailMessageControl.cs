// Stands in for the PowerTCP MailMessage ActiveX control (MailMessageCtrl._DMailMessage) that
// AxMailMessageCtrl.AxMailMessage wraps; the message is a MimeKit MimeMessage.
// Part 0 is the message itself, its sub-parts follow depth first; methods return 0 on success.
namespace PowerTCP
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using MimeKit;

    public class MailMessageControl : MailMessageCtrl._DMailMessage
    {
        private const short Error = -1;
        private static readonly FormatOptions Crlf = CrlfOptions();
        private MimeMessage message = new MimeMessage();
        private short part;
        private int headerIndex;
        private string headerField = "";

        private static FormatOptions CrlfOptions()
        {
            var options = FormatOptions.Default.Clone();
            options.NewLineFormat = NewLineFormat.Dos;
            return options;
        }

        private List<MimeEntity> Parts()
        {
            var parts = new List<MimeEntity> { message.Body };
            for (int i = 0; i < parts.Count; i++)
            {
                if (parts[i] is Multipart multipart)
                {
                    parts.InsertRange(i + 1, multipart);
                }
            }
            return parts;
        }

        private MimeEntity Current
        {
            get
            {
                var parts = Parts();
                return part >= 0 && part < parts.Count ? parts[part] : null;
            }
        }

        private Multipart Parent(MimeEntity entity) => Parts().OfType<Multipart>().FirstOrDefault(m => m.Contains(entity));

        // Part 0 keeps the message headers; its Content- headers belong to the body entity.
        private HeaderList HeadersFor(string field)
        {
            var entity = Current;
            if (entity == null || (part == 0 && !field.StartsWith("Content-", StringComparison.OrdinalIgnoreCase)))
            {
                return message.Headers;
            }
            return entity.Headers;
        }

        private string Get(string field) => HeadersFor(field)[field] ?? "";

        private void Set(string field, string value) => HeadersFor(field)[field] = value ?? "";

        private static void SetText(TextPart text, string value)
        {
            text.Text = value ?? "";
            text.ContentTransferEncoding = text.GetBestEncoding(EncodingConstraint.SevenBit);
        }

        private void Replace(MimeEntity old, MimeEntity entity)
        {
            var parent = Parent(old);
            if (parent == null)
            {
                message.Body = entity;
            }
            else
            {
                parent[parent.IndexOf(old)] = entity;
            }
        }

        // Adds the entity to a multipart/mixed body (wrapping the body in one if needed) and makes it current.
        private short Add(MimeEntity entity)
        {
            if (!(message.Body is Multipart mixed && mixed.ContentType.IsMimeType("multipart", "mixed")))
            {
                mixed = new Multipart("mixed");
                if (message.Body != null)
                {
                    mixed.Add(message.Body);
                }
                message.Body = mixed;
            }
            mixed.Add(entity);
            part = (short)Parts().IndexOf(entity);
            return 0;
        }

        public short Action { get; set; }

        public string Attachment
        {
            get => Current?.ContentDisposition?.FileName ?? Current?.ContentType.Name ?? "";
            set { if (Current is MimePart mimePart) mimePart.FileName = value; }
        }

        public string FileName { get; set; }

        public short LastError { get; set; }

        public bool Localize { get; set; }

        public string Boundary
        {
            get => (Current as Multipart)?.Boundary ?? "";
            set { if (Current is Multipart multipart) multipart.Boundary = value; }
        }

        public string Cc { get => Get("Cc"); set => Set("Cc", value); }

        public string ContentID { get => Get("Content-Id"); set => Set("Content-Id", value); }

        public int ContentLength
        {
            get => (int)((Current as MimePart)?.Content?.Stream.Length ?? 0);
            set { }
        }

        public string ContentType { get => Get("Content-Type"); set => Set("Content-Type", value); }

        public string Date { get => Get("Date"); set => Set("Date", value); }

        public string Encoding { get => Get("Content-Transfer-Encoding"); set => Set("Content-Transfer-Encoding", value); }

        public string From { get => Get("From"); set => Set("From", value); }

        public string HeaderField { get => headerField; set => headerField = value ?? ""; }

        public string HeaderValue { get => Get(headerField); set => Set(headerField, value); }

        public string Mailer { get => Get("X-Mailer"); set => Set("X-Mailer", value); }

        public string MessageID { get => Get("Message-Id"); set => Set("Message-Id", value); }

        public string MimeVersion { get => Get("MIME-Version"); set => Set("MIME-Version", value); }

        public string Organization { get => Get("Organization"); set => Set("Organization", value); }

        public string Parse { get; set; }

        public short Part { get => part; set => part = value; }

        public short PartCount { get => (short)Parts().Count; set { } }

        public string Priority { get => Get("X-Priority"); set => Set("X-Priority", value); }

        public string ReplyTo { get => Get("Reply-To"); set => Set("Reply-To", value); }

        public string Sender { get => Get("Sender"); set => Set("Sender", value); }

        public int SelLength { get; set; }

        public int SelStart { get; set; }

        public string SelText { get; set; }

        public string Subject { get => Get("Subject"); set => Set("Subject", value); }

        public string To { get => Get("To"); set => Set("To", value); }

        public string FirstHeader
        {
            get { string name = "", value = ""; GetFirstHeader(ref name, ref value); return name; }
            set { }
        }

        public string NextHeader
        {
            get { string name = "", value = ""; GetNextHeader(ref name, ref value); return name; }
            set { }
        }

        // The current part's text; on a multipart message part 0 gives the plain text body.
        public string Text
        {
            get
            {
                if (Current is TextPart text)
                {
                    return text.Text;
                }
                return part == 0 ? message.TextBody ?? "" : "";
            }
            set
            {
                if (Current is TextPart text)
                {
                    SetText(text, value);
                    return;
                }
                var plain = new TextPart("plain");
                SetText(plain, value);
                Replace(Current, plain);
            }
        }

        public void AboutBox()
        {
        }

        public short AttachFileEx(string FileName, int Options) => AttachFile(FileName);

        public short GetFirstHeader(ref string HeaderField, ref string HeaderValue)
        {
            headerIndex = 0;
            return GetNextHeader(ref HeaderField, ref HeaderValue);
        }

        public short GetNextHeader(ref string HeaderField, ref string HeaderValue)
        {
            var headers = HeadersFor("");
            if (headerIndex >= headers.Count)
            {
                return Error;
            }
            HeaderField = headers[headerIndex].Field;
            HeaderValue = headers[headerIndex++].Value;
            return 0;
        }

        public short Reset()
        {
            message = new MimeMessage();
            part = 0;
            headerIndex = 0;
            headerField = "";
            return 0;
        }

        public short SetHeader(string HeaderField, string HeaderValue)
        {
            Set(HeaderField, HeaderValue);
            return 0;
        }

        public short ImportFile(string FileName)
        {
            Reset();
            try
            {
                message = MimeMessage.Load(FileName);
                return 0;
            }
            catch (Exception)
            {
                return LastError = Error;
            }
        }

        public short GetHeader(string HeaderField, ref string HeaderValue)
        {
            HeaderValue = Get(HeaderField);
            return 0;
        }

        public short ExtractFile(string FileName)
        {
            var entity = Current;
            if (!(entity is MimePart || entity is MessagePart))
            {
                return LastError = Error;
            }
            try
            {
                using (var stream = File.Create(FileName))
                {
                    if (entity is MessagePart rfc822)
                    {
                        rfc822.Message.WriteTo(Crlf, stream);
                    }
                    else
                    {
                        ((MimePart)entity).Content?.DecodeTo(stream);
                    }
                }
                return 0;
            }
            catch (Exception)
            {
                return LastError = Error;
            }
        }

        public short ExportFile(string FileName)
        {
            try
            {
                message.WriteTo(Crlf, FileName);
                return 0;
            }
            catch (Exception)
            {
                return LastError = Error;
            }
        }

        // Removes the current part (part 0: the whole body); the part number stays, within range.
        public short DeletePart()
        {
            var entity = Current;
            var parent = Parent(entity);
            if (parent != null)
            {
                parent.Remove(entity);
            }
            else if (part == 0)
            {
                message.Body = null;
            }
            else
            {
                return LastError = Error;
            }
            part = Math.Min(part, (short)(PartCount - 1));
            return 0;
        }

        public short CreatePart()
        {
            var text = new TextPart("plain");
            SetText(text, "");
            return Add(text);
        }

        public short Clear() => Reset();

        public short AttachFile(string FileName)
        {
            try
            {
                var name = FileName.Substring(FileName.LastIndexOfAny(new[] { '\\', '/' }) + 1);
                return Add(new MimePart(MimeTypes.GetMimeType(name))
                {
                    Content = new MimeContent(new MemoryStream(File.ReadAllBytes(FileName))),
                    ContentDisposition = new ContentDisposition(ContentDisposition.Attachment),
                    ContentTransferEncoding = ContentEncoding.Base64,
                    FileName = name
                });
            }
            catch (Exception)
            {
                return LastError = Error;
            }
        }
    }
}
