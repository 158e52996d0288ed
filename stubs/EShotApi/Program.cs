// Stand-in for the E-Shot REST API (/Groups list and create, /ContactImports/Upload): checks the "Token" key, keeps the groups, records each upload's contacts to a file; not E-Shot's service.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Web;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

static class Program
{
    static readonly List<JObject> groups = new List<JObject>();

    // Arguments: -port 5109 -token <the account's API key> -out uploads.jsonl
    static void Main(string[] args)
    {
        var a = Enumerable.Range(0, args.Length / 2).ToDictionary(i => args[2 * i].TrimStart('-'), i => args[2 * i + 1], StringComparer.OrdinalIgnoreCase);
        string outFile = Path.GetFullPath(a["out"]);
        var listener = new HttpListener { Prefixes = { $"http://127.0.0.1:{a["port"]}/" } };
        listener.Start();
        Console.WriteLine($"E-Shot stand-in on http://127.0.0.1:{a["port"]}/, uploads to {outFile}");
        while (true)
        {
            var c = listener.GetContext();
            string route = c.Request.HttpMethod + " " + c.Request.Url.AbsolutePath.TrimEnd('/');
            int status = 200;
            JToken reply;
            try
            {
                if (c.Request.Headers["Authorization"] != "Token " + a["token"]) (status, reply) = (401, Error("Invalid or missing API token"));
                else if (route == "GET /Groups")
                    reply = new JObject { ["value"] = new JArray(groups.Take(int.Parse(c.Request.QueryString["$top"] ?? int.MaxValue.ToString()))) };
                else if (route == "POST /Groups")
                {
                    var form = HttpUtility.ParseQueryString(new StreamReader(c.Request.InputStream).ReadToEnd());
                    string name = (form["Name"] ?? "").Trim();
                    if (name == "") (status, reply) = (400, Error("Name is required"));
                    else
                    {
                        var group = new JObject { ["ID"] = groups.Count + 1, ["SubaccountID"] = int.Parse(form["SubaccountID"]), ["Name"] = name };
                        groups.Add(group);
                        (status, reply) = (201, group);
                    }
                }
                else if (route == "POST /ContactImports/Upload") (status, reply) = Upload(Parts(c), outFile);
                else (status, reply) = (404, Error("not found"));
            }
            catch (Exception e) { (status, reply) = (e is FormatException || e is ArgumentNullException || e is KeyNotFoundException ? 400 : 500, Error(e.Message)); }
            c.Response.StatusCode = status;
            c.Response.ContentType = "application/json";
            c.Response.Close(Encoding.UTF8.GetBytes(reply.ToString(Formatting.None)), false);
        }
    }

    // An import: the groups must exist and the file must be a CSV with an Email column.
    static (int, JToken) Upload(Dictionary<string, string> parts, string outFile)
    {
        var groupIds = parts["GroupIds"].Split(',').Select(int.Parse).ToList();
        if (groupIds.Any(id => !groups.Any(g => (int)g["ID"] == id))) return (400, Error("Unknown group in GroupIds"));
        if (!parts.TryGetValue("FileImport", out var csv)) return (400, Error("FileImport is required"));
        var lines = csv.Split(new[] { "\r\n", "\n" }, StringSplitOptions.RemoveEmptyEntries);
        var columns = lines[0].Split(',');
        if (!columns.Contains("Email", StringComparer.OrdinalIgnoreCase)) return (400, Error("The file has no Email column"));
        var contacts = new JArray(lines.Skip(1).Select(l => new JObject(columns.Zip(l.Split(','), (k, v) => new JProperty(k, v)))));
        var import = new JObject { ["ID"] = Guid.NewGuid(), ["SubaccountID"] = int.Parse(parts["SubaccountId"]), ["GroupIds"] = new JArray(groupIds), ["SourceId"] = parts["SourceId"],
            ["Overwrite"] = parts["OverwriteExistingDataWithImport"], ["NotificationEmailAddress"] = parts.TryGetValue("NotificationEmailAddress", out var n) ? n : null, ["Contacts"] = contacts };
        // Each upload is appended as one JSON line to the output file, and its contacts are held
        // nowhere else. Unlike the real service, which imports them, no later GET or upload sees
        // them.
        File.AppendAllText(outFile, import.ToString(Formatting.None) + "\n");
        return (200, new JObject { ["ID"] = import["ID"], ["Contacts"] = contacts.Count });
    }

    // The parts of a multipart/form-data body by name.
    static Dictionary<string, string> Parts(HttpListenerContext c)
    {
        string boundary = "--" + Regex.Match(c.Request.ContentType ?? "", "boundary=\"?([^\";]+)").Groups[1].Value;
        var parts = new Dictionary<string, string>();
        foreach (var part in new StreamReader(c.Request.InputStream, Encoding.UTF8).ReadToEnd().Split(new[] { boundary }, StringSplitOptions.None))
        {
            int split = part.IndexOf("\r\n\r\n");
            var name = split > 0 ? Regex.Match(part.Substring(0, split), "name=\"?([^\";\r\n]+)") : Match.Empty;
            if (name.Success) parts[name.Groups[1].Value] = part.Substring(split + 4, part.Length - split - 6);
        }
        return parts;
    }

    static JObject Error(string text) => new JObject { ["error"] = new JObject { ["message"] = text } };
}
