// Stand-in for the data server: RSDatasave1, the writes (changed DataSets, SQL commands, counters, deletions) to the SQLite store.
using System;
using System.Collections;
using System.Data;
using System.Linq;
using System.Net;

namespace GarteLix
{
    public class RSDatasave1 : MarshalByRefObject
    {
        public bool BackupDatabase()
        {
            Db.Exec("VACUUM INTO @p0", Program.DbFile + DateTime.Now.ToString(".yyyyMMddHHmmss") + ".bak");
            return true;
        }

        public void ClientClosed(string Name) => Console.WriteLine($"{DateTime.Now:s} client closed: {Name}");

        public string SaveData(DataSet ds) => Db.Save(ds);

        // The stand-in keeps no copy of the lookup tables, so there is nothing to refresh.
        public void MenusUpdated() { }

        public string ChangeUser(string FromUser, string ToUser) => Transfer(FromUser, ToUser, "Contacts", "Companies", "Vacancies");

        public string FullChangeUser(string FromUser, string ToUser) => Transfer(FromUser, ToUser, Db.Tables.Where(t => t != "Users").ToArray());

        // Owner columns (Username, Username2, Username3) of the tables given move from one user to the other.
        static string Transfer(string from, string to, params string[] tables)
        {
            int n = 0;
            foreach (var t in tables)
                foreach (var c in new[] { "Username", "Username2", "Username3" }.Where(c => Db.Has(t, c)))
                    n += Db.Exec($"UPDATE [{t}] SET [{c}] = @p1 WHERE [{c}] = @p0", from, to);
            return $"{n} records transferred from {from} to {to}";
        }

        public int IncrementItem(string Table, string Id, string Col)
        {
            string t = RSFunctions1.Existing(Table), key = Db.Key(t)[0];
            if (!Db.Has(t, Col)) throw new DataException($"No column {Col} in {t}");
            if (Db.Exec($"UPDATE [{t}] SET [{Col}] = ifnull([{Col}], 0) + 1 WHERE [{key}] = @p0", Id) == 0)
                Db.Exec($"INSERT INTO [{t}] ([{key}], [{Col}]) VALUES (@p0, 1)", Id);
            return Convert.ToInt32(Db.Query($"SELECT [{Col}] FROM [{t}] WHERE [{key}] = @p0", Id).Rows[0][0]);
        }

        // The record goes with the rows that hang off it (its instances, attachments, logs, child rows).
        public bool DeleteItem(string ItemType, string Id)
        {
            string t = RSFunctions1.Existing(ItemType);
            var links = t == "Contacts" ? RSFunctions1.ContactLinks : t == "Companies" ? RSFunctions1.CompanyLinks : RSFunctions1.VacancyLinks;
            foreach (var other in Db.Tables.Where(o => o != "Contacts" && o != "Companies" && o != "Vacancies"))
                foreach (var c in links.Where(c => Db.Has(other, c)))
                    Db.Exec($"DELETE FROM [{other}] WHERE [{c}] = @p0", Id);
            return Db.Exec($"DELETE FROM [{t}] WHERE [{Db.Key(t)[0]}] = @p0", Id) > 0;
        }

        public bool SQLNonQuery(string command)
        {
            try
            {
                Db.Exec(SqlTranslator.Translate(command));
                return true;
            }
            catch (Exception e)
            {
                Console.Error.WriteLine("SQLNonQuery: " + e.Message);
                return false;
            }
        }

        // Keys Table, KeyColumn, Id, Column, Value: UPDATE Table SET Column = Value WHERE KeyColumn = Id.
        public bool SetStringItem(Hashtable Params)
        {
            string t = RSFunctions1.Existing((string)Params["Table"]), key = (string)Params["KeyColumn"], col = (string)Params["Column"];
            if (!Db.Has(t, key) || !Db.Has(t, col)) return false;
            return Db.Exec($"UPDATE [{t}] SET [{col}] = @p0 WHERE [{key}] = @p1", Params["Value"], Params["Id"]) > 0;
        }

        // Posts the file to the "Send To" site (Services row of type 16 with that SiteCode) named by its ConnectionString.
        public bool SendFile(string site, string filename)
        {
            var rows = Db.Select("Services", "ServiceType = 16 AND SiteCode = @p0", site).Rows;
            if (rows.Count == 0) return false;
            using (var wc = new WebClient { Credentials = new NetworkCredential(rows[0]["LogonName"].ToString(), rows[0]["Password"].ToString()) })
                wc.UploadFile(rows[0]["ConnectionString"].ToString(), TalraTo.Full(filename));
            return true;
        }
    }
}
