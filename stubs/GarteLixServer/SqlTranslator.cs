// Stand-in for the data server: turns the T-SQL the client sends into SQLite, the one place where the dialects meet.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace GarteLix
{
    static class SqlTranslator
    {
        const RegexOptions Opt = RegexOptions.IgnoreCase | RegexOptions.Singleline;

        public static string Translate(string sql)
        {
            // String literals are set aside first, so the rewrites below see only SQL text.
            var literals = new List<string>();
            string s = Regex.Replace(sql, @"(?:(?<!\w)N)?'(?:[^']|'')*'", m =>
            {
                literals.Add(Literal(m.Value.TrimStart('N', 'n')));
                return "\u0001" + (literals.Count - 1) + "\u0002";
            }, RegexOptions.IgnoreCase).Trim().TrimEnd(';');

            // SELECT [DISTINCT] TOP (n) ... -> SELECT [DISTINCT] ... LIMIT n
            var top = Regex.Match(s, @"^(SELECT\s+(?:DISTINCT\s+)?)TOP\s*\(?\s*(\d+)\s*\)?", Opt);
            if (top.Success) s = top.Groups[1].Value + s.Substring(top.Length) + " LIMIT " + top.Groups[2].Value;

            // IF NOT EXISTS (q) INSERT INTO t [(cols)] VALUES (v) -> INSERT INTO t [(cols)] SELECT v WHERE NOT EXISTS (q)
            s = Regex.Replace(s, @"^IF\s+NOT\s+EXISTS\s*\((.*)\)\s*(INSERT\s+INTO\s+[\w\[\]]+\s*(?:\([^)]*\))?)\s*VALUES\s*\((.*)\)$",
                "$2 SELECT $3 WHERE NOT EXISTS ($1)", Opt);

            // UPDATE t SET ... FROM joins WHERE w  /  DELETE FROM t FROM joins WHERE w -> rows of t picked by rowid
            var fromJoins = Regex.Match(s, @"^UPDATE\s+\[?(\w+)\]?\s+SET\s+((?:(?!\bWHERE\b)[^()])*?)\s+FROM\s+(.*?)(?:\s+WHERE\s+(.*))?$", Opt);
            if (fromJoins.Success)
                s = $"UPDATE {fromJoins.Groups[1].Value} SET {Regex.Replace(fromJoins.Groups[2].Value, @"(^|,)\s*\w+\.(\w+)\s*=", "$1 $2 =")} WHERE rowid IN (SELECT {fromJoins.Groups[1].Value}.rowid FROM {fromJoins.Groups[3].Value}{Where(fromJoins.Groups[4])})";
            fromJoins = Regex.Match(s, @"^DELETE\s+(?:FROM\s+)?\[?(\w+)\]?\s+FROM\s+(.*?)(?:\s+WHERE\s+(.*))?$", Opt);
            if (fromJoins.Success)
                s = $"DELETE FROM {fromJoins.Groups[1].Value} WHERE rowid IN (SELECT {fromJoins.Groups[1].Value}.rowid FROM {fromJoins.Groups[2].Value}{Where(fromJoins.Groups[3])})";

            // ORDER BY a bare name the select list gives as t.name: SQL Server takes that column, SQLite finds it ambiguous.
            var ob = Regex.Match(s, @"^(SELECT\s+(.*?)\s+FROM\s+.*\bORDER\s+BY\s+)(.*)$", Opt);
            if (ob.Success)
                s = ob.Groups[1].Value + Regex.Replace(ob.Groups[3].Value, @"(?<![\w.\[])\w+(?![\w.(])", m =>
                {
                    var q = Regex.Match(ob.Groups[2].Value, @"\b\w+\." + m.Value + @"\b(?!\.)", RegexOptions.IgnoreCase);
                    return q.Success ? q.Value : m.Value;
                });

            // DATEADD(dd, ...) / DATEDIFF(dd, ...): the date part becomes a string for the functions below.
            s = Regex.Replace(s, @"\b(DATEADD|DATEDIFF)\s*\(\s*(\w+)\s*,", "$1('$2',", Opt);

            return Regex.Replace(s, "\u0001(\\d+)\u0002", m => literals[int.Parse(m.Groups[1].Value)]);
        }

        static string Where(Group g) => g.Success ? " WHERE " + g.Value : "";

        // 'True'/'False' become 1/0 for bit columns; ISO dates and dates such as '5 Jan 2026' become the stored form 'yyyy-MM-dd HH:mm:ss'.
        static string Literal(string quoted)
        {
            string v = quoted.Substring(1, quoted.Length - 2);
            if (v.Equals("true", StringComparison.OrdinalIgnoreCase)) return "1";
            if (v.Equals("false", StringComparison.OrdinalIgnoreCase)) return "0";
            var d = Regex.Match(v, @"^(\d{4}-\d\d-\d\d)(?:[T ](\d\d:\d\d)(:\d\d(?:\.\d+)?)?)?$");
            if (DateTime.TryParseExact(v, "d MMM yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out var named)) return $"'{named:yyyy-MM-dd} 00:00:00'";
            if (d.Success)
                return $"'{d.Groups[1].Value} {(d.Groups[2].Success ? d.Groups[2].Value : "00:00")}{(d.Groups[3].Success ? d.Groups[3].Value : ":00")}'";
            return quoted;
        }

        // INFORMATION_SCHEMA.TABLES and .COLUMNS, compared without case as SQL Server does.
        public static void AttachInformationSchema(SqliteConnection conn)
        {
            new SqliteCommand(@"ATTACH ':memory:' AS information_schema;
CREATE TABLE information_schema.tables (TABLE_NAME TEXT COLLATE NOCASE, TABLE_TYPE TEXT);
INSERT INTO information_schema.tables SELECT name, 'BASE TABLE' FROM main.sqlite_master WHERE type = 'table';
CREATE TABLE information_schema.columns (TABLE_NAME TEXT COLLATE NOCASE, COLUMN_NAME TEXT COLLATE NOCASE, DATA_TYPE TEXT COLLATE NOCASE, CHARACTER_MAXIMUM_LENGTH INT);
INSERT INTO information_schema.columns SELECT m.name, p.name,
  lower(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END),
  CASE WHEN instr(p.type, '(') > 0 THEN CAST(substr(p.type, instr(p.type, '(') + 1) AS INT) END
  FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table';", conn).ExecuteNonQuery();
        }

        public static void RegisterFunctions()
        {
            SqliteFunction.RegisterFunction(typeof(GetDate));
            SqliteFunction.RegisterFunction(typeof(DateAdd));
            SqliteFunction.RegisterFunction(typeof(DateDiff));
        }

        // T-SQL reads the number 0 as 1900-01-01; only the day part (dd, d, day) is used by the client.
        static DateTime Date(object v) => v is long n ? new DateTime(1900, 1, 1).AddDays(n) : DateTime.Parse((string)v, CultureInfo.InvariantCulture);

        static int Days(object part) => Regex.IsMatch((string)part, "^(dd?|day)$", RegexOptions.IgnoreCase) ? 1 : throw new NotSupportedException("date part " + part);

        [SqliteFunction(Name = "GETDATE", Arguments = 0, FuncType = FunctionType.Scalar)]
        class GetDate : SqliteFunction
        {
            public override object Invoke(object[] args) => DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
        }

        [SqliteFunction(Name = "DATEADD", Arguments = 3, FuncType = FunctionType.Scalar)]
        class DateAdd : SqliteFunction
        {
            public override object Invoke(object[] args) => Date(args[2]).AddDays(Days(args[0]) * Convert.ToInt64(args[1])).ToString("yyyy-MM-dd HH:mm:ss");
        }

        [SqliteFunction(Name = "DATEDIFF", Arguments = 3, FuncType = FunctionType.Scalar)]
        class DateDiff : SqliteFunction
        {
            public override object Invoke(object[] args) => Days(args[0]) * (long)(Date(args[2]).Date - Date(args[1]).Date).TotalDays;
        }
    }
}
