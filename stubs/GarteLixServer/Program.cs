// Stand-in for the data server: hosts the five GarteLix remoting objects over TCP on 127.0.0.1, data in SQLite.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Channels;
using System.Runtime.Remoting.Channels.Tcp;
using System.Runtime.Serialization.Formatters;
using System.Threading;

namespace GarteLix
{
    // Arguments: -port 19999 -db <file> -files <folder> -data <folder with schema.sql, firstdata.sql, files> -parent <pid>
    static class Program
    {
        static readonly ManualResetEvent stop = new ManualResetEvent(false);
        public static string Files, DbFile;

        public static void Stop() => stop.Set();

        static void Main(string[] args)
        {
            var a = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            for (int i = 0; i + 1 < args.Length; i += 2) a[args[i].TrimStart('-')] = args[i + 1];
            string Arg(string key, string fallback) => a.TryGetValue(key, out var v) ? v : fallback;
            string home = AppDomain.CurrentDomain.BaseDirectory;

            DbFile = Path.GetFullPath(Arg("db", Path.Combine(home, "gartelix.db")));
            Files = Path.GetFullPath(Arg("files", Path.Combine(Path.GetDirectoryName(DbFile), "files")));
            Directory.CreateDirectory(Files);
            string data = Path.GetFullPath(Arg("data", Path.Combine(home, "data")));
            // a new database's first data includes the files under data/files (templates)
            if (!File.Exists(DbFile) && Directory.Exists(Path.Combine(data, "files")))
                foreach (var f in Directory.GetFiles(Path.Combine(data, "files"), "*", SearchOption.AllDirectories))
                    File.Copy(f, TalraTo.Written(f.Substring(Path.Combine(data, "files").Length + 1).Replace('/', '\\')), true);
            Db.Open(DbFile, data);

            var props = new Hashtable { ["port"] = int.Parse(Arg("port", "19999")), ["bindTo"] = "127.0.0.1" };
            var serverSink = new BinaryServerFormatterSinkProvider { TypeFilterLevel = TypeFilterLevel.Full };
            ChannelServices.RegisterChannel(new TcpChannel(props, new BinaryClientFormatterSinkProvider(), serverSink), false);
            foreach (var t in new[] { typeof(RSFunctions1), typeof(RSDatasave1), typeof(RSProperties1), typeof(TalraTo), typeof(WDS1) })
                RemotingConfiguration.RegisterWellKnownServiceType(t, t.Name + ".rem", WellKnownObjectMode.SingleCall);

            if (a.TryGetValue("parent", out var parent))
                new Thread(() => { while (Alive(int.Parse(parent))) Thread.Sleep(1000); Stop(); }) { IsBackground = true }.Start();
            Console.WriteLine($"GarteLix stand-in listening on tcp://127.0.0.1:{props["port"]}, database {DbFile}, files {Files}");
            stop.WaitOne();
        }

        static bool Alive(int pid)
        {
            try { return !Process.GetProcessById(pid).HasExited; }
            catch (ArgumentException) { return false; }
        }
    }
}
