// Stand-in for SendGrid's mail API (POST /v3/mail/send): checks the key and the message as the API does and records each accepted mail to a file; not SendGrid's service.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

static class Program
{
    // Arguments: -port 5103 -out mail.jsonl
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        string outFile = Path.GetFullPath(a["out"]);
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"SendGrid stand-in on http://127.0.0.1:{a["port"]}/, mail to {outFile}");
        while (true)
        {
            var c = listener.GetContext();
            var errors = new List<string>();
            int status = 400;
            // Any non-empty Bearer token passes this check, whereas SendGrid itself answers 401
            // unless the token is a valid API key that is allowed to send mail.
            string auth = c.Request.Headers["Authorization"] ?? "";
            if (c.Request.HttpMethod != "POST" || c.Request.Url.AbsolutePath != "/v3/mail/send") { status = 404; errors.Add("not found"); }
            else if (!auth.StartsWith("Bearer ") || auth.Substring(7).Trim() == "") { status = 401; errors.Add("The provided authorization grant is invalid, expired, or revoked"); }
            else
            {
                try
                {
                    var mail = JObject.Parse(new StreamReader(c.Request.InputStream).ReadToEnd());
                    var people = mail["personalizations"] as JArray;
                    bool template = mail["template_id"] != null;
                    // These checks only test whether the required fields are present, so an
                    // address that is not well formed still passes here, unlike SendGrid, which
                    // rejects it with a 400 error.
                    if (people == null || people.Count == 0) errors.Add("The personalizations field is required and must have at least one personalization.");
                    else if (people.Any(p => !(p["to"] is JArray to) || to.Count == 0 || to.Any(t => string.IsNullOrEmpty((string)t["email"]))))
                        errors.Add("Each personalization must have a to address with an email.");
                    if (string.IsNullOrEmpty((string)mail["from"]?["email"])) errors.Add("The from object must be provided for every email request.");
                    if (!template && mail["subject"] == null && (people == null || people.Any(p => p["subject"] == null))) errors.Add("The subject is required.");
                    if (!template && !(mail["content"] is JArray content && content.Count > 0)) errors.Add("Either content or a template_id is required.");
                    if (errors.Count == 0)
                    {
                        File.AppendAllText(outFile, new JObject { ["received"] = DateTime.Now, ["mail"] = mail }.ToString(Formatting.None) + "\n");
                        status = 202;
                        c.Response.Headers["X-Message-Id"] = Guid.NewGuid().ToString("N");
                    }
                }
                catch (Exception e) { errors.Add("Invalid request: " + e.Message); }
            }
            var bytes = Encoding.UTF8.GetBytes(status == 202 ? "" : new JObject { ["errors"] = new JArray(errors.Select(e => new JObject { ["message"] = e })) }.ToString(Formatting.None));
            c.Response.StatusCode = status;
            c.Response.ContentType = "application/json";
            c.Response.OutputStream.Write(bytes, 0, bytes.Length);
            c.Response.Close();
        }
    }
}
