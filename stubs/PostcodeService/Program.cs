// Stand-in for the postcode lookup web service (LookupUK, SOAP): answers ByPostcode_DataSet and FetchAddress_DataSet from addresses.txt; not the vendor's service.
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
    const string Ns = "PostcodeAnywhere2", SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
    static string[][] addresses;

    // Arguments: -port 5101 [-data addresses.txt]
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        string data = a.TryGetValue("data", out var d) ? d : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "addresses.txt");
        addresses = File.ReadAllLines(data).Where(l => l.Trim() != "" && !l.StartsWith("#")).Select(l => l.Split('\t')).ToArray();
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"Postcode stand-in on http://127.0.0.1:{a["port"]}/, {addresses.Length} addresses from {data}");
        while (true)
        {
            var c = listener.GetContext();
            try
            {
                var doc = new XmlDocument();
                doc.Load(c.Request.InputStream);
                var call = doc.DocumentElement["Body", SoapNs].ChildNodes.OfType<XmlElement>().First();
                DataSet ds;
                if (call.LocalName == "ByPostcode_DataSet") ds = ByPostcode(call["Postcode", Ns]?.InnerText ?? "");
                else if (call.LocalName == "FetchAddress_DataSet") ds = FetchAddress(call["Id", Ns]?.InnerText ?? "");
                else throw new InvalidOperationException("Operation not available: " + call.LocalName);
                Reply(c, 200, Envelope(w =>
                {
                    w.WriteStartElement(call.LocalName + "Response", Ns);
                    w.WriteStartElement(call.LocalName + "Result", Ns);
                    ((IXmlSerializable)ds).WriteXml(w);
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

    static DataSet ByPostcode(string postcode)
    {
        var ds = Tables("Id", "Description");
        string key = Squash(postcode);
        foreach (var r in addresses.Where(r => Squash(r[6]) == key))
            ds.Tables["Data"].Rows.Add(r[0], string.Join(", ", new[] { r[1], r[2], r[3], r[4] }.Where(s => s != "")));
        if (ds.Tables["Data"].Rows.Count == 0) ds.Tables["Errors"].Rows.Add(1, "Postcode not found: " + postcode);
        return ds;
    }

    static DataSet FetchAddress(string id)
    {
        var ds = Tables("Id", "Line1", "Line2", "Line3", "PostTown", "County", "Postcode");
        ds.Tables["Data"].Columns.Add("IsResidential", typeof(bool));
        var r = addresses.FirstOrDefault(x => x[0] == id);
        if (r == null) ds.Tables["Errors"].Rows.Add(2, "Address not found: " + id);
        else ds.Tables["Data"].Rows.Add(r[0], r[1], r[2], r[3], r[4], r[5], r[6], bool.Parse(r[7]));
        return ds;
    }

    static DataSet Tables(params string[] columns)
    {
        var ds = new DataSet("NewDataSet");
        var data = ds.Tables.Add("Data");
        foreach (var col in columns) data.Columns.Add(col);
        var errors = ds.Tables.Add("Errors");
        errors.Columns.Add("ErrorNumber", typeof(int));
        errors.Columns.Add("ErrorMessage");
        return ds;
    }

    static string Squash(string postcode) => postcode.Replace(" ", "").ToUpperInvariant();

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
