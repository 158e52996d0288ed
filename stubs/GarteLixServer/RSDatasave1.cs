// Stand-in for the data server: RSDatasave1, the writes (changed DataSets, SQL commands, counters, deletions, re-skilling) to the SQLite store.
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;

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

        // The sector's candidates get that sector's skills anew from their CV files (attachment types 2, 4, 21, 40): for each
        // skill, the whole-word hits of its name and aliases. Returns the number of candidates with a CV read.
        public int ReSkillCandidates(string sector)
        {
            var skills = Db.Query("SELECT k.SkillId, k.Skill FROM Skills k JOIN Sectors s ON k.SectorId = s.SectorId WHERE s.Sector = @p0", sector).Rows.Cast<DataRow>()
                .Select(k => (Id: k[0].ToString(), Terms: Db.Query("SELECT SkillAlias, CaseSensitive FROM SkillAliases WHERE SkillId = @p0", k[0]).Rows.Cast<DataRow>()
                    .Select(a => new Regex($@"(?<!\w){Regex.Escape(a[0].ToString().Trim())}(?!\w)", a[1] is DBNull || !Convert.ToBoolean(a[1]) ? RegexOptions.IgnoreCase : RegexOptions.None))
                    .Prepend(new Regex($@"(?<!\w){Regex.Escape(k[1].ToString().Trim())}(?!\w)", RegexOptions.IgnoreCase)).ToList())).ToList();
            var candidates = Db.Query(@"SELECT ContactId FROM Contacts WHERE Descriptor = 2 AND (Sector = @p0 OR ContactId IN
                (SELECT i.ObjectId FROM SectorInstances i JOIN Sectors s ON i.SectorId = s.SectorId WHERE s.Sector = @p0))", sector).Rows;
            int n = 0;
            foreach (DataRow c in candidates)
            {
                var text = string.Join("\n", Db.Query("SELECT Ref FROM Attachments WHERE Id = @p0 AND AttachmentType IN (2, 4, 21, 40)", c[0]).Rows.Cast<DataRow>()
                    .Select(a => TalraTo.Full(a[0].ToString())).Where(File.Exists).Select(WDS1.Text));
                if (text == "") continue;
                foreach (var k in skills)
                {
                    Db.Exec("DELETE FROM SkillInstances WHERE ObjectId = @p0 AND SkillId = @p1", c[0], k.Id);
                    int hits = k.Terms.Sum(t => t.Matches(text).Count);
                    if (hits > 0) Db.Exec("INSERT INTO SkillInstances (SkillInstId, ObjectId, SkillId, HitsCount) VALUES (@p0, @p1, @p2, @p3)", Guid.NewGuid().ToString(), c[0], k.Id, hits);
                }
                Db.Exec("UPDATE Contacts SET HasSkills = EXISTS (SELECT 1 FROM SkillInstances WHERE ObjectId = @p0) WHERE ContactId = @p0", c[0]);
                n++;
            }
            return n;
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
