// Stand-in for the data server: the SQLite store behind the remoting objects (one connection, one lock).
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace GarteLix
{
    static class Db
    {
        static SqliteConnection conn;
        // Table name -> (columns in order, primary key columns), both case-insensitive as in SQL Server.
        static readonly Dictionary<string, (string Name, List<string> Columns, string[] Key)> tables =
            new Dictionary<string, (string, List<string>, string[])>(StringComparer.OrdinalIgnoreCase);

        public static IEnumerable<string> Tables => tables.Values.Select(t => t.Name);

        public static void Open(string file, string dataFolder)
        {
            bool isNew = !File.Exists(file);
            SqlTranslator.RegisterFunctions();
            conn = new SqliteConnection("Data Source=" + file);
            conn.Open();
            // The schema's text columns compare without case (COLLATE NOCASE), as the data server's do: 'main' finds "Main".
            if (isNew)
                Exec(Regex.Replace(File.ReadAllText(Path.Combine(dataFolder, "schema.sql")), @"\b(TEXT|N?VARCHAR\(\d+\))(?=[ ,);])", "$1 COLLATE NOCASE") +
                    File.ReadAllText(Path.Combine(dataFolder, "firstdata.sql")));
            SqlTranslator.AttachInformationSchema(conn);
            foreach (DataRow t in Query("SELECT name FROM sqlite_master WHERE type = 'table'").Rows)
            {
                var info = Query($"PRAGMA table_info([{t[0]}])").Rows.Cast<DataRow>().ToList();
                tables[(string)t[0]] = ((string)t[0], info.Select(r => (string)r["name"]).ToList(),
                    info.Where(r => Convert.ToInt32(r["pk"]) > 0).OrderBy(r => Convert.ToInt32(r["pk"])).Select(r => (string)r["name"]).ToArray());
            }
        }

        // Canonical table name, or null when the database has no such table.
        public static string Table(string name) => name != null && tables.TryGetValue(name.Trim('[', ']'), out var t) ? t.Name : null;

        public static string[] Key(string table) => tables[table].Key;

        public static bool Has(string table, string column) => tables[table].Columns.Contains(column, StringComparer.OrdinalIgnoreCase);

        public static DataTable Query(string sql, params object[] args)
        {
            lock (conn)
                try
                {
                    var dt = new DataTable("Table");
                    using (var cmd = Command(sql, args)) new SqliteDataAdapter(cmd).Fill(dt);
                    return dt;
                }
                catch (SqliteException e) { throw new DataException(e.Message + " in: " + sql); }
        }

        public static int Exec(string sql, params object[] args)
        {
            lock (conn)
                try { using (var cmd = Command(sql, args)) return cmd.ExecuteNonQuery(); }
                catch (SqliteException e) { throw new DataException(e.Message + " in: " + sql); }
        }

        // The client's T-SQL, run as SQLite; the table is named after the one whose columns it selects (SELECT t.*) or its first FROM table,
        // and keyed when it can be, a join's result left unkeyed as a server's query result is (the client keys it itself).
        public static DataTable Run(string clientSql, string name = null)
        {
            var dt = Query(SqlTranslator.Translate(clientSql));
            // SQLite names a selected column as the table declares it, SQL Server as the query writes it.
            var list = Regex.Match(clientSql, @"^\s*SELECT\s+(.*?)\s+FROM\b", RegexOptions.IgnoreCase | RegexOptions.Singleline).Groups[1].Value;
            foreach (DataColumn c in dt.Columns)
                if (Regex.Match(list, $@"(?<![\w$])\[?({Regex.Escape(c.ColumnName)})\]?\s*(?=,|$)", RegexOptions.IgnoreCase) is var w && w.Success) c.ColumnName = w.Groups[1].Value;
            var star = Regex.Match(clientSql, @"^\s*SELECT\s+(?:DISTINCT\s+)?(?:TOP\s+\d+\s+)?\[?(\w+)\]?\.\*", RegexOptions.IgnoreCase).Groups[1].Value;
            var from = Regex.Match(clientSql, @"\bFROM\s+(?:\w+\.)?\[?(\w+)", RegexOptions.IgnoreCase).Groups[1].Value;
            name = name ?? Table(star) ?? Table(from) ?? (from == "" ? "Table" : from);
            if (!Regex.IsMatch(clientSql, @"\bJOIN\b", RegexOptions.IgnoreCase)) return Keyed(dt, name);
            dt.TableName = name;
            return dt;
        }

        public static DataTable Select(string table, string where, params object[] args) =>
            Keyed(Query($"SELECT * FROM [{table}] WHERE {where}", args), table);

        public static DataTable Empty(string table) => Select(table, "0");

        public static DataSet EmptySet() => Set(t => Empty(t));

        public static DataSet Set(Func<string, DataTable> table)
        {
            var ds = new DataSet();
            foreach (var t in Tables) ds.Tables.Add(table(t));
            return ds;
        }

        public static DataTable Keyed(DataTable dt, string name)
        {
            dt.TableName = name;
            var table = Table(name);
            if (table != null && Key(table).All(dt.Columns.Contains))
                try { dt.PrimaryKey = Key(table).Select(c => dt.Columns[c]).ToArray(); }
                catch (ArgumentException) { } // rows repeat the key (a join): left unkeyed
            return dt;
        }

        // Applies the Added, Modified (changed columns only) and Deleted rows of every table the database has, matched by primary key.
        public static string Save(DataSet ds)
        {
            if (ds == null) return "ok";
            lock (conn)
            {
                using (var tx = conn.BeginTransaction())
                {
                    try
                    {
                        foreach (DataTable dt in ds.Tables)
                        {
                            var table = Table(dt.TableName);
                            if (table == null) continue;
                            var cols = dt.Columns.Cast<DataColumn>().Where(c => Has(table, c.ColumnName)).ToList();
                            var key = Key(table);
                            string where = string.Join(" AND ", key.Select((k, i) => $"[{k}] = @k{i}"));
                            foreach (DataRow row in dt.Rows)
                            {
                                var args = new List<object>();
                                string sql;
                                if (row.RowState == DataRowState.Added)
                                {
                                    sql = $"INSERT OR REPLACE INTO [{table}] ({string.Join(", ", cols.Select(c => $"[{c.ColumnName}]"))}) VALUES ({string.Join(", ", cols.Select((c, i) => "@p" + i))})";
                                    args.AddRange(cols.Select(c => row[c]));
                                }
                                else if (row.RowState == DataRowState.Modified && key.All(dt.Columns.Contains))
                                {
                                    // Only the columns this copy changed, so a screen's older copy keeps what another wrote.
                                    var changed = cols.Where(c => !Equals(row[c, DataRowVersion.Original], row[c])).ToList();
                                    if (changed.Count == 0) continue;
                                    sql = $"UPDATE [{table}] SET {string.Join(", ", changed.Select((c, i) => $"[{c.ColumnName}] = @p{i}"))} WHERE {where}";
                                    args.AddRange(changed.Select(c => row[c]));
                                }
                                else if (row.RowState == DataRowState.Deleted && key.All(dt.Columns.Contains))
                                    sql = $"DELETE FROM [{table}] WHERE {where}";
                                else continue;
                                using (var cmd = Command(sql, args.ToArray()))
                                {
                                    for (int i = 0; i < key.Length && row.RowState != DataRowState.Added; i++)
                                        cmd.Parameters.AddWithValue("@k" + i, Value(row[key[i], DataRowVersion.Original]));
                                    cmd.ExecuteNonQuery();
                                }
                            }
                        }
                        tx.Commit();
                        return "ok";
                    }
                    catch (Exception e)
                    {
                        tx.Rollback();
                        Console.Error.WriteLine("SaveData: " + e.Message);
                        return e.Message;
                    }
                }
            }
        }

        static SqliteCommand Command(string sql, object[] args)
        {
            var cmd = new SqliteCommand(sql, conn);
            for (int i = 0; i < args.Length; i++) cmd.Parameters.AddWithValue("@p" + i, Value(args[i]));
            return cmd;
        }

        // Dates are kept as text in the form the translator gives the client's date literals.
        static object Value(object v) => v is DateTime d ? d.ToString("yyyy-MM-dd HH:mm:ss") : v is DBNull ? null : v;
    }
}
