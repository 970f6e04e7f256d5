// Stand-in for Microsoft.Office.Interop.Outlook (Outlook's COM interop classes; Outlook can't be
// had here). A mail item that is sent, saved or displayed is written as a .eml file into a
// sub-folder (sent, drafts, displayed) of the folder named by the environment variable
// OUTLOOK_MAIL_DIR (the temp folder's "outlook" folder when unset). The sender is the address
// in OUTLOOK_ACCOUNT (outlook@localhost when unset). Only the members the project calls.
using System;
using System.IO;
using System.Net.Mail;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0 }

    public enum OlBodyFormat { olFormatUnspecified = 0, olFormatPlain = 1, olFormatHTML = 2 }

    public class Application
    {
        public object CreateItem(OlItemType itemType) { return new MailItem(); }
    }

    public class Attachments
    {
        internal readonly MailMessage Message = new MailMessage();

        /// <summary>Type 1 (by value) copies the file into the message now, as Outlook does.</summary>
        public void Add(object source, object type = null, object position = null, object displayName = null)
        {
            var att = new Attachment(new MemoryStream(File.ReadAllBytes((string)source)), Path.GetFileName((string)source));
            Message.Attachments.Add(att);
        }
    }

    public class MailItem
    {
        public string Subject { get; set; }
        public string To { get; set; }
        public string CC { get; set; }
        public string BCC { get; set; }
        public OlBodyFormat BodyFormat { get; set; }
        public string HTMLBody { get; set; }
        public Attachments Attachments { get; } = new Attachments();

        public void Send() { Write("sent"); }
        public void Save() { Write("drafts"); }
        public void Display() { Write("displayed"); }

        private void Write(string folder)
        {
            string root = Environment.GetEnvironmentVariable("OUTLOOK_MAIL_DIR");
            if (string.IsNullOrEmpty(root)) root = Path.Combine(Path.GetTempPath(), "outlook");
            string dir = Path.Combine(root, folder);
            Directory.CreateDirectory(dir);
            MailMessage m = Attachments.Message;
            string from = Environment.GetEnvironmentVariable("OUTLOOK_ACCOUNT");
            m.From = new MailAddress(string.IsNullOrEmpty(from) ? "outlook@localhost" : from);
            m.To.Clear(); m.CC.Clear(); m.Bcc.Clear();
            AddAll(m.To, To); AddAll(m.CC, CC); AddAll(m.Bcc, BCC);
            m.Subject = Subject ?? "";
            m.IsBodyHtml = BodyFormat == OlBodyFormat.olFormatHTML;
            m.Body = HTMLBody;
            using (var client = new SmtpClient { DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, PickupDirectoryLocation = dir })
                client.Send(m);
        }

        private static void AddAll(MailAddressCollection list, string addresses)
        {
            foreach (string a in (addresses ?? "").Split(';', ','))
                if (a.Trim() != "") list.Add(a.Trim());
        }
    }
}
