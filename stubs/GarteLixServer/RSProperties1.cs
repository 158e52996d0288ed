// Stand-in for the data server: RSProperties1, status, counts and table schemas; it holds no licence and accepts no code.
using System;
using System.Collections;
using System.Data;
using System.Linq;

namespace GarteLix
{
    public class RSProperties1 : MarshalByRefObject
    {
        // The named tables with their columns and keys, no rows; names the database lacks are left out.
        public DataSet GetSubDataSet(ArrayList Tables)
        {
            var ds = new DataSet();
            foreach (var t in Tables.Cast<string>().Select(Db.Table).Where(t => t != null && !ds.Tables.Contains(t)))
                ds.Tables.Add(Db.Empty(t));
            return ds;
        }

        public string Ping() => $"Data service stand-in (SQLite {Db.Query("SELECT sqlite_version()").Rows[0][0]}) running, database {Program.DbFile}";

        // Clients, candidates, companies, active vacancies.
        public ArrayList DataCounts() => new ArrayList(new[] {
            "SELECT count(*) FROM Contacts WHERE Descriptor = 1", "SELECT count(*) FROM Contacts WHERE Descriptor = 2",
            "SELECT count(*) FROM Companies", "SELECT count(*) FROM Vacancies WHERE Status = 0" }
            .Select(q => Convert.ToInt32(Db.Query(q).Rows[0][0])).ToArray());

        // No licence or authorisation code exists here, so every code is refused.
        public string SecurityCode(string sSecurityCode) => "Code not accepted: this data service issues no licence";
    }
}
