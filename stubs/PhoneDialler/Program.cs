// Stand-in for the click-to-dial web service (DalroNor.LinkLabels.vb SPSCTD): records each call request to a file and reports its status in the body; not the provider's service.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;

static class Program
{
    // Arguments: -port 5107 -out calls.txt
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        string outFile = Path.GetFullPath(a["out"]);
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"Click-to-dial stand-in on http://127.0.0.1:{a["port"]}/, calls to {outFile}");
        while (true)
        {
            var c = listener.GetContext();
            var q = c.Request.QueryString;
            string reply;
            if (string.IsNullOrEmpty(q["auth_username"]) || string.IsNullOrEmpty(q["auth_password"])) reply = "{\"status\":401,\"message\":\"Unauthorised\"}";
            else if (string.IsNullOrEmpty(q["snumber"]) || string.IsNullOrEmpty(q["cnumber"])) reply = "{\"status\":400,\"message\":\"A number is missing\"}";
            else
            {
                File.AppendAllText(outFile, $"{DateTime.Now:s}\t{q["auth_username"]}\tfrom {q["cnumber"]}\tto {q["snumber"]}\tcaller id {q["callerid1"]}\n");
                reply = "{\"status\":204,\"message\":\"Call placed\"}";
            }
            var bytes = Encoding.UTF8.GetBytes(reply);
            c.Response.ContentType = "application/json";
            c.Response.OutputStream.Write(bytes, 0, bytes.Length);
            c.Response.Close();
        }
    }
}
