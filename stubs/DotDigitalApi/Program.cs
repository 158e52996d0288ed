// Stand-in for dotdigital's address-book API (/v2/address-books: create, list, contacts import): keeps the books, saves each imported CSV to a folder; not dotdigital's service.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

static class Program
{
    static readonly List<JObject> books = new List<JObject>();

    // Arguments: -port 5106 -out <folder for imported files>
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        string outDir = Directory.CreateDirectory(a["out"]).FullName;
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"dotdigital stand-in on http://127.0.0.1:{a["port"]}/, imports to {outDir}");
        int imports = 0;
        while (true)
        {
            var c = listener.GetContext();
            var q = c.Request.QueryString;
            string path = c.Request.Url.AbsolutePath.TrimEnd('/');
            var import = Regex.Match(path, @"^/v2/address-books/(\d+)/contacts/import$");
            int status;
            JToken reply;
            try
            {
                string auth = c.Request.Headers["Authorization"] ?? "";
                // Any Basic header whose decoded user name is not empty is accepted, and the
                // password is never checked. The dotdigital service accepts only a valid API
                // user's credentials.
                if (!auth.StartsWith("Basic ") || Encoding.ASCII.GetString(Convert.FromBase64String(auth.Substring(6))).Split(':')[0] == "")
                    (status, reply) = (401, Message("Authorization has been denied for this request."));
                else if (path == "/v2/address-books" && c.Request.HttpMethod == "GET")
                    (status, reply) = (200, new JArray(books.Skip(int.Parse(q["skip"] ?? "0")).Take(int.Parse(q["select"] ?? "1000"))));
                else if (path == "/v2/address-books" && c.Request.HttpMethod == "POST")
                {
                    var asked = JObject.Parse(new StreamReader(c.Request.InputStream).ReadToEnd());
                    string name = ((string)asked["name"] ?? "").Trim();
                    if (name == "" || books.Any(b => string.Equals((string)b["name"], name, StringComparison.OrdinalIgnoreCase)))
                        (status, reply) = (400, Message("ERROR_ADDRESSBOOK_DUPLICATE or empty name"));
                    else
                    {
                        var book = new JObject { ["id"] = books.Count + 1, ["name"] = name, ["visibility"] = (string)asked["visibility"] ?? "Private", ["contacts"] = 0 };
                        books.Add(book);
                        (status, reply) = (201, book);
                    }
                }
                else if (import.Success && c.Request.HttpMethod == "POST")
                {
                    var book = books.FirstOrDefault(b => (int)b["id"] == int.Parse(import.Groups[1].Value));
                    string csv = FilePart(c);
                    if (book == null) (status, reply) = (404, Message("ERROR_ADDRESSBOOK_NOT_FOUND"));
                    else if (csv == null) (status, reply) = (400, Message("ERROR_FILE_MISSING: no fileData part"));
                    else
                    {
                        string file = Path.Combine(outDir, $"import{++imports}-book{book["id"]}.csv");
                        File.WriteAllText(file, csv);
                        book["contacts"] = (int)book["contacts"] + csv.Split('\n').Skip(1).Count(l => l.Trim() != "");
                        (status, reply) = (202, new JObject { ["id"] = Guid.NewGuid(), ["status"] = "NotFinished", ["file"] = file });
                    }
                }
                else (status, reply) = (404, Message("not found"));
            }
            catch (Exception e) { (status, reply) = (e is JsonException || e is FormatException ? 400 : 500, Message(e.Message)); }
            var bytes = Encoding.UTF8.GetBytes(reply.ToString(Formatting.None));
            c.Response.StatusCode = status;
            c.Response.ContentType = "application/json";
            c.Response.OutputStream.Write(bytes, 0, bytes.Length);
            c.Response.Close();
        }
    }

    // The text of the multipart part named fileData, or null.
    static string FilePart(HttpListenerContext c)
    {
        string boundary = "--" + Regex.Match(c.Request.ContentType ?? "", "boundary=\"?([^\";]+)").Groups[1].Value;
        string body = new StreamReader(c.Request.InputStream, Encoding.UTF8).ReadToEnd();
        foreach (var part in body.Split(new[] { boundary }, StringSplitOptions.None))
        {
            int split = part.IndexOf("\r\n\r\n");
            if (split > 0 && Regex.IsMatch(part.Substring(0, split), "name=\"?fileData\"?", RegexOptions.IgnoreCase))
                return part.Substring(split + 4).TrimEnd('\r', '\n');
        }
        return null;
    }

    static JObject Message(string text) => new JObject { ["message"] = text };
}
