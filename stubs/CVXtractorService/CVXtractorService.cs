// Stand-in for the CV parsing service client DaxtraServices.CVXtractorService, not the vendor's
// library. It calls no service: it reads the text of a .txt, .htm, .rtf or .docx CV and returns, as
// HR-XML-like elements, the name, phone numbers, e-mail, UK postal address, profile, skills and the
// first job it finds there.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml.Linq;

namespace DaxtraServices
{
    /// <summary>
    /// Parses the CV on this machine with regular expressions rather than through the extraction
    /// service, so it finds only what these patterns allow: a capitalised name in the first five
    /// lines, UK phone numbers and postcodes, sections under headings from the fixed Headings list,
    /// and no more than one job.
    /// </summary>
    public class CVXtractorService
    {
        const string Headings = @"^(personal\s+)?(profile|summary|statement|objective|about me|key skills|skills|core skills|" +
            @"experience|work experience|employment( history)?|work history|career history|education|qualifications|interests|hobbies|references)\W*$";

        /// <summary>
        /// All three arguments are ignored and no session is opened, whereas the service client
        /// uses the connection and logon name to reach the extraction server.
        /// </summary>
        public CVXtractorService(string connection, string logonName, bool debug) { }

        public string ProcessCV(string fileName)
        {
            var lines = Regex.Split(ReadText(fileName), @"\r\n|\r|\n").Select(l => l.Trim()).Where(l => l != "").ToList();
            var all = string.Join("\n", lines);

            var name = lines.Take(5).FirstOrDefault(l => Regex.IsMatch(l, @"^[A-Z][\w'’-]+(\s+[A-Z][\w'’-]+){1,3}$") && !Regex.IsMatch(l, Headings + "|curriculum|vitae|resume", RegexOptions.IgnoreCase));
            var words = name?.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            var phones = Regex.Matches(all, @"(\+44\s?(\(0\))?\s?|\b0)(\d[ -]?){9,10}\b").Cast<Match>()
                .Select(m => Regex.Replace(m.Value, @"^\+44|\(0\)|\D", "").TrimStart('0')).ToList();
            var mobile = phones.FirstOrDefault(p => p.StartsWith("7"));
            var phone = phones.FirstOrDefault(p => !p.StartsWith("7"));
            var email = Regex.Match(all, @"[\w.+'-]+@[\w-]+(\.[\w-]+)+").Value;

            // The postcode's line (or the lines just before it) gives the address: first part the street, last part the town.
            var post = lines.Select((l, i) => (m: Regex.Match(l, @"\b([A-Z]{1,2}\d[A-Z\d]?)\s*(\d[A-Z]{2})\b"), i)).FirstOrDefault(x => x.m.Success);
            var address = new List<string>();
            if (post.m != null)
            {
                address = lines[post.i].Substring(0, post.m.Index).Split(',').Select(s => s.Trim()).Where(s => s != "").ToList();
                if (address.Count == 0)
                    address = lines.Skip(Math.Max(0, post.i - 3)).Take(post.i - Math.Max(0, post.i - 3))
                        .SkipWhile(l => l == name || l.Contains("@") || Regex.IsMatch(l, @"\d{5}")).SelectMany(l => l.Split(',')).Select(s => s.Trim()).ToList();
            }

            var skills = Section(lines, "skills").SelectMany(l => l.Split(',', ';', '•', '·')).Select(s => s.Trim(' ', '-', '*', '.')).Where(s => s.Length > 1 && s.Length <= 40).ToList();
            var job = Section(lines, "experience|employment|history").Select(l => Regex.Replace(l, @"\(?\b(\d{1,2}/)?((jan|feb|mar|apr|may|jun|jul|aug|sep|oct|nov|dec)\w*\s+)?(19|20)\d{2}\b.*", "", RegexOptions.IgnoreCase).Trim(' ', ',', '-', '–', '|'))
                .Select(l => Regex.Match(l, @"^(.+?)\s+(?:at|-|–|\|)\s+(.+)$|^(.+?),\s*(.+)$")).FirstOrDefault(m => m.Success);

            XElement E(string n, string v) => string.IsNullOrEmpty(v) ? null : new XElement(n, v);
            return new XElement("StructuredXMLResume",
                new XElement("ContactInfo",
                    new XElement("PersonName", E("FormattedName", name), E("GivenName", words?.First()), E("FamilyName", words?.Last())),
                    mobile == null ? null : new XElement("ContactMethod", new XElement("Mobile", E("SubscriberNumber", mobile))),
                    phone == null ? null : new XElement("ContactMethod", new XElement("Telephone", E("SubscriberNumber", "0" + phone))),
                    new XElement("ContactMethod", E("InternetEmailAddress", email)),
                    post.m == null ? null : new XElement("ContactMethod", new XElement("PostalAddress", E("CountryCode", "GB"),
                        E("PostalCode", post.m.Groups[1].Value.ToUpper() + " " + post.m.Groups[2].Value.ToUpper()),
                        E("Municipality", address.Count > 1 ? address.Last() : null),
                        new XElement("DeliveryAddress", E("AddressLine", address.FirstOrDefault()))))),
                E("ExecutiveSummary", string.Join(" ", Section(lines, "profile|summary|statement|objective|about me"))),
                new XElement("Qualifications", skills.Select(s => new XElement("Competency", new XAttribute("name", s)))),
                job == null ? null : new XElement("EmploymentHistory", new XElement("PositionHistory",
                    E("Title", job.Groups[1].Success ? job.Groups[1].Value : job.Groups[3].Value),
                    E("OrgName", job.Groups[1].Success ? job.Groups[2].Value : job.Groups[4].Value)))).ToString();
        }

        // The lines under the first heading that matches, up to the next heading.
        static IEnumerable<string> Section(List<string> lines, string heading) =>
            lines.SkipWhile(l => !(Regex.IsMatch(l, Headings, RegexOptions.IgnoreCase) && Regex.IsMatch(l, heading, RegexOptions.IgnoreCase)))
                .Skip(1).TakeWhile(l => !Regex.IsMatch(l, Headings, RegexOptions.IgnoreCase));

        static string ReadText(string fileName)
        {
            switch (Path.GetExtension(fileName).ToLowerInvariant())
            {
                case ".txt":
                    return File.ReadAllText(fileName);
                case ".docx":
                    return new Microsoft.Office.Interop.Word.Application().Documents.Open(fileName).Content.Text;
                case ".rtf":
                    using (var box = new RichTextBox { Rtf = File.ReadAllText(fileName) }) return box.Text;
                case ".htm":
                case ".html":
                    var html = Regex.Replace(File.ReadAllText(fileName), @"(?is)<(head|style|script)\b.*?</\1>", "");
                    return WebUtility.HtmlDecode(Regex.Replace(Regex.Replace(html, @"(?i)<(br|/p|/div|/li|/tr|/h\d)\b[^>]*>", "\n"), "<[^>]*>", ""));
                // Any other extension, .doc and .pdf included, throws here, unlike the service
                // client, which passes such files to the server to parse.
                default:
                    throw new NotSupportedException("This CV reader takes text, HTML, RTF and .docx files, not " + Path.GetExtension(fileName) + " files.");
            }
        }
    }
}
