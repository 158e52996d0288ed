// Stand-in for the website-vacancies web service (Service1, SOAP): keeps the vacancies UpDate sends in a file and lists them; not the site's own service.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

static class Program
{
    const string Ns = "http://drameno.org/VacanciesOnWeb/Service1", SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
    static readonly DataSet store = new DataSet("VacanciesDS");
    static string dataFile, password;

    // Arguments: -port 5104 -data vacancies.xml [-password <the Services row's Password>]
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        dataFile = Path.GetFullPath(a["data"]);
        a.TryGetValue("password", out password);
        if (File.Exists(dataFile)) store.ReadXml(dataFile, XmlReadMode.ReadSchema);
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"Website vacancies stand-in on http://127.0.0.1:{a["port"]}/, data {dataFile}");
        while (true)
        {
            var c = listener.GetContext();
            try
            {
                var doc = new XmlDocument();
                doc.Load(c.Request.InputStream);
                var call = doc.DocumentElement["Body", SoapNs].ChildNodes.OfType<XmlElement>().First();
                object result = Call(call);
                Reply(c, 200, Envelope(w =>
                {
                    w.WriteStartElement(call.LocalName + "Response", Ns);
                    w.WriteStartElement(call.LocalName + "Result", Ns);
                    if (result is DataSet ds) ((IXmlSerializable)ds).WriteXml(w);
                    else w.WriteString(result.ToString());
                }));
            }
            catch (Exception e)
            {
                Reply(c, 500, Envelope(w =>
                {
                    w.WriteStartElement("soap", "Fault", SoapNs);
                    w.WriteElementString("faultcode", "soap:Server");
                    w.WriteElementString("faultstring", e.Message);
                }));
            }
        }
    }

    static object Call(XmlElement call)
    {
        switch (call.LocalName)
        {
            case "CountAll": return Rows().Count();
            case "Count": return Current().Count();
            case "GetAllVacancies": return store;
            case "GetAllCurrentVacancies":
                var ds = store.Clone();
                foreach (var r in Current()) ds.Tables[0].ImportRow(r);
                return ds;
            case "UpDate": return Update(call);
            case "Version": return "Website vacancies stand-in " + typeof(Program).Assembly.GetName().Version;
            case "VacanciesFileRef": return dataFile;
            default: throw new InvalidOperationException("Operation not available: " + call.LocalName);
        }
    }

    static string Update(XmlElement call)
    {
        if (!string.IsNullOrEmpty(password) && call["ClientPassword", Ns]?.InnerText != password)
            return "refused the changes: wrong password";
        var job = (DataSet)new XmlSerializer(typeof(DataSet), new XmlRootAttribute("Job") { Namespace = Ns }).Deserialize(new XmlNodeReader(call["Job", Ns]));
        var changes = job.Tables.Cast<DataTable>().SelectMany(t => t.Rows.Cast<DataRow>()).GroupBy(r => r.RowState).ToDictionary(g => g.Key, g => g.Count());
        store.Merge(job);
        store.AcceptChanges();
        store.WriteXml(dataFile, XmlWriteMode.WriteSchema);
        int Changed(DataRowState s) => changes.TryGetValue(s, out var n) ? n : 0;
        return $"updated: {Changed(DataRowState.Added)} added, {Changed(DataRowState.Modified)} changed, {Changed(DataRowState.Deleted)} removed, {Rows().Count()} held";
    }

    static IEnumerable<DataRow> Rows() => store.Tables.Count == 0 ? Enumerable.Empty<DataRow>() : store.Tables[0].Rows.Cast<DataRow>();

    static IEnumerable<DataRow> Current() =>
        Rows().Where(r => r["ShowVacancy"] is bool show && show && !(r["ExpiryDate"] is DateTime expiry && expiry < DateTime.Today));

    static string Envelope(Action<XmlWriter> body)
    {
        var sb = new StringBuilder();
        using (var w = XmlWriter.Create(sb, new XmlWriterSettings { OmitXmlDeclaration = true }))
        {
            w.WriteStartElement("soap", "Envelope", SoapNs);
            w.WriteStartElement("soap", "Body", SoapNs);
            body(w);
            w.WriteEndDocument();
        }
        return sb.ToString();
    }

    static void Reply(HttpListenerContext c, int status, string body)
    {
        var bytes = Encoding.UTF8.GetBytes(body);
        c.Response.StatusCode = status;
        c.Response.ContentType = "text/xml; charset=utf-8";
        c.Response.ContentLength64 = bytes.Length;
        c.Response.OutputStream.Write(bytes, 0, bytes.Length);
        c.Response.Close();
    }
}
