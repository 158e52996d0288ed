// Stand-in for the job boards: the RIS feed (POST /ris, add and delete) and the eXecutive board (/executive/dictionaries/<list>, /executive/jobs); keeps the jobs it is sent, records them to a file; not the boards' services.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

static class Program
{
    static readonly Dictionary<string, JToken> risJobs = new Dictionary<string, JToken>();
    static JObject dictionaries;
    static string outFile, token;
    static int executiveJobs;

    // Arguments: -port 5105 -token <the ServiceType 32 row's AuthorisationCode> -out jobs.jsonl [-data dictionaries.json]
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        outFile = Path.GetFullPath(a["out"]);
        token = a["token"];
        dictionaries = JObject.Parse(File.ReadAllText(a.TryGetValue("data", out var d) ? d : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dictionaries.json")));
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"Job board stand-in on http://127.0.0.1:{a["port"]}/ (ris, executive/), jobs to {outFile}");
        while (true)
        {
            var c = listener.GetContext();
            int status;
            JToken reply;
            try
            {
                string path = c.Request.Url.AbsolutePath.TrimEnd('/', '\\');
                string body = new StreamReader(c.Request.InputStream).ReadToEnd();
                if (path == "/ris" && c.Request.HttpMethod == "POST") (status, reply) = Ris(JObject.Parse(body));
                else if (!path.StartsWith("/executive/")) (status, reply) = (404, Message("not found"));
                else if (c.Request.QueryString["token"] != token) (status, reply) = (401, Message("invalid token"));
                else if (path.StartsWith("/executive/dictionaries/") && c.Request.HttpMethod == "GET")
                {
                    reply = dictionaries[path.Substring("/executive/dictionaries/".Length)];
                    status = reply == null ? 404 : 200;
                    reply = reply ?? Message("no such dictionary");
                }
                else if (path == "/executive/jobs" && c.Request.HttpMethod == "POST") (status, reply) = Executive(JObject.Parse(body));
                else (status, reply) = (404, Message("not found"));
            }
            catch (Exception e) { (status, reply) = (e is JsonException ? 400 : 500, Message(e.Message)); }
            var bytes = Encoding.UTF8.GetBytes(reply.ToString(Formatting.None));
            c.Response.StatusCode = status;
            c.Response.ContentType = "application/json";
            c.Response.OutputStream.Write(bytes, 0, bytes.Length);
            c.Response.Close();
        }
    }

    static (int, JToken) Ris(JObject post)
    {
        var job = post["data"]?["job"];
        string reference = (string)job?["job_reference"];
        if (string.IsNullOrEmpty((string)post["username"]) || string.IsNullOrEmpty((string)post["password"])) return (401, Message("login failed"));
        if (string.IsNullOrEmpty(reference)) return (400, Message("job_reference is required"));
        switch ((string)job["command"])
        {
            case "add":
                if (string.IsNullOrEmpty((string)job["job_title"])) return (400, Message("job_title is required"));
                risJobs[reference] = job;
                Record("ris add", job);
                return (200, Message($"job {reference} added, {risJobs.Count} advertised"));
            case "delete":
                if (!risJobs.Remove(reference)) return (404, Message($"no job {reference}"));
                Record("ris delete", job);
                return (200, Message($"job {reference} deleted, {risJobs.Count} advertised"));
            default: return (400, Message("unknown command"));
        }
    }

    static (int, JToken) Executive(JObject post)
    {
        var job = post["job"];
        if (string.IsNullOrEmpty((string)job?["title"])) return (422, Message("title is required"));
        foreach (var list in new[] { "industry_id:industries", "city_id:cities", "language_id:languages" })
        {
            var pair = list.Split(':');
            if (dictionaries[pair[1]].SelectToken($"[?(@.id == {(int?)job[pair[0]] ?? 0})]") == null) return (422, Message(pair[0] + " is not in the dictionary"));
        }
        Record("executive", job);
        return (201, new JObject { ["id"] = ++executiveJobs, ["status"] = job["status"] });
    }

    static void Record(string what, JToken job) =>
        File.AppendAllText(outFile, new JObject { ["received"] = DateTime.Now, ["what"] = what, ["job"] = job }.ToString(Formatting.None) + "\n");

    static JObject Message(string text) => new JObject { ["message"] = text };
}
