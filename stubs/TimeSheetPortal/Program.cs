// Stand-in for the Time Sheet Portal's REST API (/token, /users, /approvers, /clients, /rates, /jobs): answers from the users file it is given and what it is sent, records each posting to a file; not the portal's service.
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
    static readonly HashSet<string> tokens = new HashSet<string>();
    static readonly Dictionary<string, JArray> held = new Dictionary<string, JArray>
    {
        ["approvers"] = new JArray(), ["clients"] = new JArray(), ["rates"] = new JArray(), ["jobs"] = new JArray()
    };
    static readonly Dictionary<string, string> keyOf = new Dictionary<string, string>
    {
        ["users"] = "userCode", ["approvers"] = "usercode", ["clients"] = "clientcode", ["rates"] = "ratecode", ["jobs"] = "jobcode"
    };

    // Arguments: -port 5108 -out tsp.jsonl [-users users.json, read again at each look-up]; the base URL (Services row, ServiceType 50) is http://127.0.0.1:5108
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        string outFile = Path.GetFullPath(a["out"]);
        string usersFile = a.TryGetValue("users", out var u) ? u : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "users.json");
        held["users"] = JArray.Parse(File.ReadAllText(usersFile));
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"Time Sheet Portal stand-in on http://127.0.0.1:{a["port"]}/, {held["users"].Count} users, postings to {outFile}");
        while (true)
        {
            var c = listener.GetContext();
            var q = c.Request.QueryString;
            string path = c.Request.Url.AbsolutePath.TrimEnd('/');
            string name = path.Substring(path.LastIndexOf('/') + 1).ToLowerInvariant();
            bool post = c.Request.HttpMethod == "POST";
            int status;
            JToken reply;
            try
            {
                string body = new StreamReader(c.Request.InputStream).ReadToEnd();
                if (name == "token" && post)
                {
                    var login = JObject.Parse(body);
                    if (new[] { "Email", "Password", "AccountName" }.Any(k => string.IsNullOrEmpty((string)login[k]))) (status, reply) = (400, "invalid_grant");
                    else
                    {
                        string token = Guid.NewGuid().ToString("N");
                        tokens.Add(token);
                        (status, reply) = (200, token);
                    }
                }
                else if (!tokens.Contains(c.Request.Headers["Authorization"] ?? "")) (status, reply) = (401, Message("Authorization has been denied for this request."));
                else if (!post && name == "users")
                {
                    var codes = (q["codes"] ?? "").Split(',');
                    held["users"] = JArray.Parse(File.ReadAllText(usersFile)); // users added to the file since
                    (status, reply) = (200, new JArray(held["users"].Where(x => codes.Contains((string)x["userCode"], StringComparer.OrdinalIgnoreCase))));
                }
                else if (!post && (name == "approvers" || name == "clients") && q["id"] != null)
                {
                    var found = Find(name, q["id"]);
                    (status, reply) = found == null ? (404, Message($"No {name} with id {q["id"]}")) : (200, name == "approvers" ? new JArray(found) : found);
                }
                else if (!post && name == "approvers") (status, reply) = (200, held["approvers"]);
                else if (post && held.ContainsKey(name) && name != "users")
                {
                    var items = JArray.Parse(body);
                    string problem = items.Count == 0 ? "nothing sent" : items.Select(x => Problem(name, x)).FirstOrDefault(p => p != null);
                    // The portal reports refused approvers, rates and jobs in a 200 reply, which TSP*.vb read as a refusal.
                    if (problem != null) (status, reply) = (name == "clients" ? 400 : 200, Message(problem));
                    else
                    {
                        foreach (var item in items)
                        {
                            Find(name, (string)item[keyOf[name]])?.Remove();
                            held[name].Add(item);
                        }
                        File.AppendAllText(outFile, new JObject { ["received"] = DateTime.Now, ["what"] = name, ["items"] = items }.ToString(Formatting.None) + "\n");
                        (status, reply) = (201, Message($"{items.Count} {name} created"));
                    }
                }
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

    static JToken Find(string kind, string code) =>
        held[kind].FirstOrDefault(x => string.Equals((string)x[keyOf[kind]], code, StringComparison.OrdinalIgnoreCase));

    // Why the portal would refuse one posted item, or null.
    static string Problem(string kind, JToken item)
    {
        if (string.IsNullOrEmpty((string)item[keyOf[kind]])) return keyOf[kind] + " is required";
        if (kind == "approvers" && Find("clients", (string)item["clientcode"]) == null) return $"client {item["clientcode"]} is not on the portal";
        if (kind != "jobs") return null;
        if (Find("clients", (string)item["clientcode"]) == null) return $"client {item["clientcode"]} is not on the portal";
        var missingUser = item["assignedcontractorcodes"].Concat(item["consultantsplits"].Select(s => s["consultantcode"])).Select(x => (string)x).FirstOrDefault(x => Find("users", x) == null);
        if (missingUser != null) return $"user {missingUser} is not on the portal";
        var missingApprover = item["assignedapprovercodes"].Select(x => (string)x).FirstOrDefault(x => Find("approvers", x) == null);
        return missingApprover == null ? null : $"approver {missingApprover} is not on the portal";
    }

    static JObject Message(string text) => new JObject { ["message"] = text };
}
