// Stand-in for Microsoft.Office.Interop.Outlook, not Microsoft's library. Nothing leaves the machine:
// a sent mail item is written as an .eml file to the folder OUTLOOK_OUTBOX names (default:
// <temp>/Outlook), a saved draft to its Drafts subfolder, and a saved appointment as an .ics file to
// Calendar (Calendar/<name> for another user's calendar). A displayed mail stands for the user's mail
// window, where the user sends it: it is sent (the Application's ItemSend first) and its window closes
// (the item's Close event). The folders list this run's items;
// Inbox instead lists the .eml files in its subfolder Inbox, received mails a user drops there (read with MimeKit),
// and Contacts the contacts of the vCard (.vcf) files a user drops into its subfolder Contacts.
// A sent item is also copied to the Sent subfolder, unless it is DeleteAfterSubmit (no copy kept in Sent Items).
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Mail;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using MimeKit;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0, olAppointmentItem = 1, olContactItem = 2 }
    public enum OlBodyFormat { olFormatPlain = 1, olFormatHTML = 2 }
    public enum OlInspectorClose { olSave = 0, olDiscard = 1 }
    public enum OlMailRecipientType { olTo = 1, olCC = 2, olBCC = 3 }
    public enum OlDefaultFolders { olFolderCalendar = 9 }
    public delegate void ApplicationEvents_11_ItemSendEventHandler(object Item, ref bool Cancel);
    public delegate void ItemEvents_10_CloseEventHandler(ref bool Cancel);
    public interface ItemEvents_10_Event { event ItemEvents_10_CloseEventHandler Close; }

    [ProgId("Outlook.Application")]
    public class Application
    {
        /// <summary>
        /// The version is fixed, whereas Outlook reports the installed version.
        /// </summary>
        public string Version => "16.0.0.0";
        /// <summary>
        /// Always empty, whereas Outlook lists its installed COM add-ins here.
        /// </summary>
        public ArrayList COMAddIns { get; } = new ArrayList();
        /// <summary>
        /// Any type other than an appointment gives a MailItem, so olContactItem does not give a
        /// ContactItem as it does in Outlook.
        /// </summary>
        public object CreateItem(OlItemType ItemType) =>
            ItemType == OlItemType.olAppointmentItem ? new AppointmentItem(Store.Calendar) : (object)new MailItem { application = this };
        /// <summary>
        /// The Type argument is ignored, and each call gives a new NameSpace.
        /// </summary>
        public NameSpace GetNamespace(string Type) => new NameSpace();
        public event ApplicationEvents_11_ItemSendEventHandler ItemSend;
        internal void Sending(object item, ref bool cancel) => ItemSend?.Invoke(item, ref cancel);
    }

    static class Store
    {
        internal static readonly MAPIFolder Outbox = new MAPIFolder("Outbox",
            Environment.GetEnvironmentVariable("OUTLOOK_OUTBOX") ?? Path.Combine(Path.GetTempPath(), "Outlook"), OlItemType.olMailItem, null);
        internal static readonly MAPIFolder Inbox = Outbox.Child("Inbox", OlItemType.olMailItem);
        internal static readonly MAPIFolder Drafts = Outbox.Child("Drafts", OlItemType.olMailItem);
        internal static readonly MAPIFolder Sent = Outbox.Child("Sent", OlItemType.olMailItem);
        internal static readonly MAPIFolder Calendar = Outbox.Child("Calendar", OlItemType.olAppointmentItem);
        static Store() { Outbox.Child("Contacts", OlItemType.olContactItem); }
    }

    public class NameSpace
    {
        /// <summary>
        /// Always empty, whereas Outlook lists the profile's configured accounts, so code that
        /// picks a SendUsingAccount from it finds none.
        /// </summary>
        public ArrayList Accounts { get; } = new ArrayList();
        public Folders Folders => new Folders { Store.Outbox };
        public Recipient CreateRecipient(string RecipientName) => new Recipient(RecipientName);
        /// <summary>
        /// FolderType is ignored: this always gives a calendar folder, whereas Outlook returns the
        /// requested kind of folder of that user.
        /// </summary>
        public MAPIFolder GetSharedDefaultFolder(Recipient Recipient, OlDefaultFolders FolderType) =>
            Store.Calendar.Child(Recipient.Name, OlItemType.olAppointmentItem);
    }

    public class MAPIFolder
    {
        static int count;
        readonly string dir;
        readonly Items items;

        internal MAPIFolder(string name, string dir, OlItemType type, MAPIFolder parent)
        {
            Name = name;
            this.dir = dir;
            DefaultItemType = type;
            Parent = parent;
            items = new Items(this);
        }

        public string Name { get; }
        public OlItemType DefaultItemType { get; }
        public object Parent { get; }
        public Folders Folders { get; } = new Folders();
        public Items Items
        {
            get
            {
                if (DefaultItemType == OlItemType.olContactItem && Directory.Exists(dir))
                {
                    var cards = new Items(this);
                    cards.AddRange(Directory.GetFiles(dir, "*.vcf").OrderBy(f => f).SelectMany(ContactItem.Read));
                    return cards;
                }
                if (this != Store.Inbox || !Directory.Exists(dir)) return items;
                var received = new Items(this);
                received.AddRange(Directory.GetFiles(dir, "*.eml").OrderBy(f => f).Select(f => new MailItem(MimeMessage.Load(f))));
                return received;
            }
        }

        internal MAPIFolder Child(string name, OlItemType type)
        {
            var f = Folders.FirstOrDefault(x => x.Name == name);
            if (f == null) Folders.Add(f = new MAPIFolder(name, Path.Combine(dir, string.Concat(name.Split(Path.GetInvalidFileNameChars()))), type, this));
            return f;
        }

        // Writes an item to this folder's directory (again to the same file when it was written before).
        internal string Keep(object item, string file, string extension, string content)
        {
            Directory.CreateDirectory(dir);
            file = file ?? Path.Combine(dir, DateTime.Now.ToString("yyyyMMdd-HHmmss-") + Interlocked.Increment(ref count) + extension);
            File.WriteAllText(file, content);
            if (!items.Contains(item)) ((List<object>)items).Add(item);
            return file;
        }
    }

    public class Folders : List<MAPIFolder>
    {
        public new MAPIFolder this[int Index] => base[Index - 1];
        public MAPIFolder GetFirst() => Count > 0 ? base[0] : null;
    }

    public class Items : List<object>
    {
        readonly MAPIFolder folder;
        internal Items(MAPIFolder folder) { this.folder = folder; }
        public new object this[int Index] => base[Index - 1];
        /// <summary>
        /// The Type argument is ignored: a calendar folder gives an AppointmentItem and every other
        /// folder a MailItem, even a Contacts folder. The item joins the folder's Items only when
        /// it is saved or sent.
        /// </summary>
        public object Add(object Type = null) =>
            folder.DefaultItemType == OlItemType.olAppointmentItem ? new AppointmentItem(folder) : (object)new MailItem();
    }

    public interface _MailItem { void Close(OlInspectorClose SaveMode); }

    public class MailItem : _MailItem, ItemEvents_10_Event
    {
        readonly Word.Document body = new Word.Application().Documents.Add();
        MAPIFolder savedIn;
        string file;
        internal Application application;
        ItemEvents_10_CloseEventHandler closing;
        event ItemEvents_10_CloseEventHandler ItemEvents_10_Event.Close { add => closing += value; remove => closing -= value; }

        public MailItem() { }

        internal MailItem(MimeMessage received)
        {
            Subject = received.Subject;
            if (received.TextBody == null && received.HtmlBody != null) HTMLBody = received.HtmlBody; else Body = received.TextBody ?? "";
            var from = received.From.Mailboxes.FirstOrDefault();
            SenderName = from == null ? "" : string.IsNullOrEmpty(from.Name) ? from.Address : from.Name;
            foreach (var part in received.Attachments.OfType<MimePart>())
                using (var data = new MemoryStream())
                {
                    part.Content.DecodeTo(data);
                    ((List<Attachment>)Attachments).Add(new Attachment(part.FileName, data.ToArray()));
                }
        }

        public string Subject { get; set; }
        public OlBodyFormat BodyFormat { get; set; } = OlBodyFormat.olFormatPlain;
        public string HTMLBody { get => body.Content.Text; set { body.Content.Text = value; BodyFormat = OlBodyFormat.olFormatHTML; } }
        public string Body
        {
            get => BodyFormat == OlBodyFormat.olFormatHTML
                ? WebUtility.HtmlDecode(Regex.Replace(Regex.Replace(HTMLBody, @"(?is)<(head|style|script)\b.*?</\1>", ""), "<[^>]*>", ""))
                : body.Content.Text;
            set { body.Content.Text = value; BodyFormat = OlBodyFormat.olFormatPlain; }
        }
        public Recipients Recipients { get; } = new Recipients();
        public Attachments Attachments { get; } = new Attachments();
        public NameSpace Session => new NameSpace();
        public object SendUsingAccount { get; set; }
        public bool DeleteAfterSubmit { get; set; }
        public string SenderName { get; } = Environment.UserName;
        public Inspector GetInspector => new Inspector(body);

        public void Display(object Modal = null)
        {
            Write(Store.Drafts);
            if (!Sent()) return;
            var cancel = false;
            closing?.Invoke(ref cancel);
        }
        public void Send() => Sent();

        // Sends the item unless an ItemSend handler cancels it.
        bool Sent()
        {
            var cancel = false;
            application?.Sending(this, ref cancel);
            if (!cancel) Write(Store.Outbox);
            if (!cancel && !DeleteAfterSubmit) Store.Sent.Keep(this, null, ".eml", Mime(false));
            return !cancel;
        }
        /// <summary>
        /// Only olSave has an effect here, by writing a draft. olDiscard changes nothing and raises
        /// no Close event.
        /// </summary>
        public void Close(OlInspectorClose SaveMode) { if (SaveMode == OlInspectorClose.olSave && savedIn != Store.Outbox) Write(Store.Drafts); }

        void Write(MAPIFolder to)
        {
            if (savedIn != null && savedIn != to) { File.Delete(file); savedIn.Items.Remove(this); file = null; }
            savedIn = to;
            file = to.Keep(this, file, ".eml", Mime(to == Store.Drafts));
        }

        string Mime(bool draft)
        {
            var b = "=_" + Guid.NewGuid().ToString("N");
            var sb = new StringBuilder();
            void Header(string name, string value) { if (!string.IsNullOrEmpty(value)) sb.Append(name).Append(": ").Append(value).Append("\r\n"); }
            string To(OlMailRecipientType t) => string.Join(", ", Recipients.Where(r => r.Type == (int)t).Select(r => r.Address));
            Header("Date", DateTime.UtcNow.ToString("r"));
            Header("From", Environment.UserName + "@localhost");
            Header("To", To(OlMailRecipientType.olTo));
            Header("Cc", To(OlMailRecipientType.olCC));
            Header("Bcc", To(OlMailRecipientType.olBCC));
            var subject = Subject ?? "";
            Header("Subject", subject.All(c => c < 128) ? subject : "=?utf-8?B?" + Convert.ToBase64String(Encoding.UTF8.GetBytes(subject)) + "?=");
            Header("MIME-Version", "1.0");
            Header("X-Unsent", draft ? "1" : null);
            Header("Content-Type", "multipart/mixed; boundary=\"" + b + "\"");
            sb.Append("\r\n--").Append(b).Append("\r\nContent-Type: text/").Append(BodyFormat == OlBodyFormat.olFormatHTML ? "html" : "plain")
              .Append("; charset=utf-8\r\nContent-Transfer-Encoding: 8bit\r\n\r\n").Append(body.Content.Text).Append("\r\n");
            foreach (var a in Attachments)
                sb.Append("--").Append(b).Append("\r\nContent-Type: application/octet-stream; name=\"").Append(a.FileName)
                  .Append("\"\r\nContent-Disposition: attachment; filename=\"").Append(a.FileName)
                  .Append("\"\r\nContent-Transfer-Encoding: base64\r\n\r\n").Append(Convert.ToBase64String(a.Data, Base64FormattingOptions.InsertLineBreaks)).Append("\r\n");
            return sb.Append("--").Append(b).Append("--\r\n").ToString();
        }
    }

    public class Inspector
    {
        internal Inspector(Word.Document editor) { WordEditor = editor; }
        public Word.Document WordEditor { get; }
        /// <summary>
        /// Does nothing, whereas Outlook closes the inspector window and saves or discards as
        /// SaveMode says.
        /// </summary>
        public void Close(OlInspectorClose SaveMode) { }
    }

    public class Recipient
    {
        internal Recipient(string name) { Name = name; }
        public string Name { get; }
        /// <summary>
        /// The name is returned as given, whereas Outlook returns the address of the entry the
        /// recipient resolved to.
        /// </summary>
        public string Address => Name;
        public int Type { get; set; } = (int)OlMailRecipientType.olTo;
        public bool Resolved { get; private set; }

        // An address resolves when it is a well-formed e-mail address.
        public bool Resolve()
        {
            // There is no address book lookup here, so a display name that Outlook could resolve
            // stays unresolved, and a resolved recipient's Address is still just the given text.
            try { Resolved = new MailAddress(Name).Address == Name.Trim(); }
            catch (Exception) { Resolved = false; }
            return Resolved;
        }
    }

    public class Recipients : List<Recipient>
    {
        public new Recipient this[int Index] => base[Index - 1];
        public Recipient Add(string Name) { var r = new Recipient(Name); base.Add(r); return r; }
    }

    public class Attachment
    {
        internal readonly byte[] Data;
        internal Attachment(string path) : this(Path.GetFileName(path), File.ReadAllBytes(path)) { }
        internal Attachment(string fileName, byte[] data) { FileName = fileName; Data = data; }
        public string FileName { get; }
        public void SaveAsFile(string Path) => File.WriteAllBytes(Path, Data);
    }

    public class Attachments : List<Attachment>
    {
        public new Attachment this[int Index] => base[Index - 1];
        public Attachment Add(object Source) { var a = new Attachment((string)Source); base.Add(a); return a; }
    }

    // A contact of a vCard (.vcf) file in the Contacts folder; a file may hold several cards.
    public class ContactItem
    {
        readonly Dictionary<string, string> fields = new Dictionary<string, string>();
        string this[string name] => fields.TryGetValue(name, out var v) ? v : "";

        internal static IEnumerable<ContactItem> Read(string file)
        {
            ContactItem card = null;
            foreach (var line in Regex.Replace(File.ReadAllText(file), @"\r?\n[ \t]", "").Split('\n').Select(l => l.TrimEnd('\r')))
            {
                int colon = line.IndexOf(':');
                if (colon < 0) continue;
                var head = line.Substring(0, colon).ToUpperInvariant().Split(';');
                var name = head[0].Substring(head[0].IndexOf('.') + 1);
                var value = line.Substring(colon + 1);
                if (name == "BEGIN") card = new ContactItem();
                else if (name == "END" && card != null) { yield return card; card = null; }
                else card?.Add(name, string.Join(",", head.Skip(1)), value);
            }
        }

        void Add(string name, string kinds, string value)
        {
            var parts = Regex.Split(value, @"(?<!\\);").Select(p => Regex.Replace(p, @"\\([nN])|\\(.)", m => m.Groups[1].Success ? "\r\n" : m.Groups[2].Value)).ToArray();
            string Part(int i) => i < parts.Length ? parts[i] : "";
            string kind = kinds.Contains("WORK") ? "Business" : kinds.Contains("HOME") ? "Home" : "Other";
            void Set(string key, string v) { if (!fields.ContainsKey(key)) fields[key] = v; }
            switch (name)
            {
                case "N": Set("LastName", Part(0)); Set("FirstName", Part(1)); Set("Title", Part(3)); break;
                case "FN": Set("FullName", Part(0)); break;
                case "ORG": Set("CompanyName", Part(0)); Set("Department", Part(1)); break;
                case "TITLE": Set("JobTitle", Part(0)); break;
                case "EMAIL": Set("Email1Address", Part(0)); break;
                case "URL": Set("WebPage", value); break;
                case "NOTE": Set("Body", Part(0)); break;
                case "TEL": Set(kinds.Contains("CELL") ? "Mobile" : kind + (kinds.Contains("FAX") ? "Fax" : "Telephone"), value); break;
                case "ADR":
                    Set(kind + "AddressStreet", string.Join("\r\n", new[] { Part(0), Part(1), Part(2) }.Where(p => p != "")));
                    Set(kind + "AddressCity", Part(3)); Set(kind + "AddressState", Part(4));
                    Set(kind + "AddressPostalCode", Part(5)); Set(kind + "AddressCountry", Part(6));
                    Set(kind + "Address", string.Join("\r\n", new[] { this[kind + "AddressStreet"], Part(3), Part(4), Part(5), Part(6) }.Where(p => p != "")));
                    break;
            }
        }

        public string FullName => fields.ContainsKey("FullName") ? this["FullName"] : (FirstName + " " + LastName).Trim();
        public string FirstName => this["FirstName"];
        public string LastName => this["LastName"];
        public string Title => this["Title"];
        public string CompanyName => this["CompanyName"];
        public string Department => this["Department"];
        public string JobTitle => this["JobTitle"];
        public string Email1Address => this["Email1Address"];
        public string WebPage => this["WebPage"];
        public string Body => this["Body"];
        public string BusinessTelephoneNumber => this["BusinessTelephone"];
        public string BusinessFaxNumber => this["BusinessFax"];
        public string HomeTelephoneNumber => this["HomeTelephone"];
        public string MobileTelephoneNumber => this["Mobile"];
        public string BusinessAddressStreet => this["BusinessAddressStreet"];
        public string BusinessAddressCity => this["BusinessAddressCity"];
        public string BusinessAddressState => this["BusinessAddressState"];
        public string BusinessAddressPostalCode => this["BusinessAddressPostalCode"];
        public string BusinessAddressCountry => this["BusinessAddressCountry"];
        public string HomeAddress => this["HomeAddress"];
        public string HomeAddressStreet => this["HomeAddressStreet"];
        public string HomeAddressCity => this["HomeAddressCity"];
        public string HomeAddressState => this["HomeAddressState"];
        public string HomeAddressPostalCode => this["HomeAddressPostalCode"];
        public string HomeAddressCountry => this["HomeAddressCountry"];
        public string OtherAddress => this["OtherAddress"];
        public string OtherAddressStreet => this["OtherAddressStreet"];
        public string OtherAddressCity => this["OtherAddressCity"];
        public string OtherAddressPostalCode => this["OtherAddressPostalCode"];
        public string OtherAddressCountry => this["OtherAddressCountry"];
    }

    public class AppointmentItem
    {
        readonly MAPIFolder folder;
        readonly Guid uid = Guid.NewGuid();
        string file;
        DateTime? end;
        internal AppointmentItem(MAPIFolder folder) { this.folder = folder; }

        public DateTime Start { get; set; }
        public DateTime End { get => end ?? Start.AddMinutes(30); set => end = value; }
        public int Duration { get => (int)(End - Start).TotalMinutes; set => end = Start.AddMinutes(value); }
        public bool AllDayEvent { get; set; }
        public string Subject { get; set; }
        public string Body { get; set; }
        public NameSpace Session => new NameSpace();
        /// <summary>
        /// Accepted and never used: a sent item's From header is always the local user name at
        /// localhost.
        /// </summary>
        public object SendUsingAccount { get; set; }

        public void Save()
        {
            string Text(string s) => (s ?? "").Replace("\\", "\\\\").Replace(";", "\\;").Replace(",", "\\,").Replace("\r\n", "\\n").Replace("\n", "\\n");
            string When(string name, DateTime t) => AllDayEvent ? name + ";VALUE=DATE:" + t.ToString("yyyyMMdd") : name + ":" + t.ToString("yyyyMMdd'T'HHmmss");
            var last = AllDayEvent && End.Date <= Start.Date ? Start.Date.AddDays(1) : End;
            file = folder.Keep(this, file, ".ics", string.Join("\r\n", "BEGIN:VCALENDAR", "VERSION:2.0", "PRODID:-//Outlook stand-in//EN", "BEGIN:VEVENT",
                "UID:" + uid, "DTSTAMP:" + DateTime.UtcNow.ToString("yyyyMMdd'T'HHmmss'Z'"), When("DTSTART", Start), When("DTEND", last),
                "SUMMARY:" + Text(Subject), "DESCRIPTION:" + Text(Body), "END:VEVENT", "END:VCALENDAR", ""));
        }
    }
}
