// Stand-in for the SMS gateways (SendSMS.vb's post with the account in the query, CBSSMS.vb's form post): records each text to a file and answers as a gateway does; not the providers' gateways.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Web;

static class Program
{
    // Arguments: -port 5102 -out sms.txt
    static void Main(string[] args)
    {
        var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
        string outFile = Path.GetFullPath(a["out"]);
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{a["port"]}/");
        listener.Start();
        Console.WriteLine($"SMS gateway stand-in on http://127.0.0.1:{a["port"]}/, texts to {outFile}");
        int sent = 0;
        while (true)
        {
            var c = listener.GetContext();
            var form = HttpUtility.ParseQueryString(new StreamReader(c.Request.InputStream).ReadToEnd());
            string to, sender, text, user, pin;
            if (form["SendTo"] != null)
            {
                // SendSMS.vb: the sender id rides in SendTo after "&SA=", and the text comes escaped once more.
                var parts = form["SendTo"].Split(new[] { "&SA=" }, 2, StringSplitOptions.None);
                to = parts[0];
                sender = parts.Length > 1 ? parts[1] : "";
                text = Uri.UnescapeDataString(form["Message"] ?? "");
                user = c.Request.QueryString["Username"];
                pin = c.Request.QueryString["PIN"];
            }
            else
            {
                to = form["DN"]; sender = form["SID"]; text = form["M"]; user = form["U"]; pin = form["P"];
            }
            string reply;
            if (string.IsNullOrEmpty(user) || string.IsNullOrEmpty(pin)) reply = "Error: account not recognised";
            else if (string.IsNullOrEmpty(to) || string.IsNullOrEmpty(text)) reply = "Error: no number or no message";
            else
            {
                File.AppendAllText(outFile, $"{DateTime.Now:s}\t{user}\t{sender}\t{to}\t{text.Replace("\r", "").Replace("\n", "\\n")}\n");
                reply = $"Job added to queue: message {++sent}";
            }
            var bytes = Encoding.UTF8.GetBytes(reply);
            c.Response.ContentType = "text/plain; charset=utf-8";
            c.Response.OutputStream.Write(bytes, 0, bytes.Length);
            c.Response.Close();
        }
    }
}
