// Stand-in for the data server: RSFunctions1, the reads (records, sets, indexes, SQL queries) over the SQLite store.
using System;
using System.Collections;
using System.Data;
using System.Linq;

namespace GarteLix
{
    public class RSFunctions1 : MarshalByRefObject
    {
        internal const string ContactsIndex = "SELECT ContactId, Descriptor, DisplayName, Type, LastName, UserName, Company, JobTitle, Postcode, Restricted, AccessList FROM Contacts WHERE ";
        internal const string CompaniesIndex = "SELECT CompanyId, CompanyName, Sector, Location, Restricted, AccessList FROM Companies WHERE ";

        // Every table; the record's own row, and the rows of other tables whose link columns hold its id. Id "" gives the empty set.
        internal static DataSet RecordSet(string main, string id, params string[] links) => Db.Set(t =>
            id == "" ? Db.Empty(t)
            : t == main ? Db.Select(t, $"[{Db.Key(t)[0]}] = @p0", id)
            : links.Any(c => Db.Has(t, c)) ? Db.Select(t, string.Join(" OR ", links.Where(c => Db.Has(t, c)).Select(c => $"[{c}] = @p0")), id)
            : Db.Empty(t));

        internal static readonly string[] ContactLinks = { "ContactId", "ObjectId", "ItemId", "Id", "RefsId", "BankDetailsId", "CandidateId" };
        internal static readonly string[] CompanyLinks = { "CompanyId", "ContactId", "ObjectId", "ItemId", "Id" };
        internal static readonly string[] VacancyLinks = { "JobNumber", "VacancyId", "ObjectId", "ItemId", "Id" };

        static readonly string[] Lookups = { "Users", "Teams", "Settings", "Services", "Sectors", "Segments", "JobTitles", "Skills", "SkillAliases", "Status",
            "Types", "Titles", "Locations", "SubLocations", "Counties", "Countries", "LogNotes2", "Disciplines", "Certificates", "Profiles", "DeskTop" };
        static readonly string[] Working = { "DiaryTable", "Journal", "Contacts", "Companies", "Vacancies", "Attachments", "Notes" };

        // The start-up set: lookup ("menu") tables with their rows, working tables empty; Types also goes as "Type", the name TableSetup reads.
        public DataSet GetMenuTables()
        {
            var ds = new DataSet();
            foreach (var t in Lookups) ds.Tables.Add(Db.Select(t, "1"));
            foreach (var t in Working) ds.Tables.Add(Db.Empty(t));
            var type = ds.Tables["Types"].Copy();
            type.TableName = "Type";
            ds.Tables.Add(type);
            return ds;
        }

        // A contact's set also holds the interviews where they are the client (ClientId stays out of ContactLinks, by which DeleteItem deletes).
        public DataSet GetContactSet(string Id) => WithInterviews(RecordSet("Contacts", Id, ContactLinks), Id, "ClientId = @p0");

        public DataTable GetContact(string Id) => Db.Select("Contacts", "ContactId = @p0", Id);

        // A company's set also holds the interviews of its vacancies and of its clients (a booked interview keeps no CompanyId).
        public DataSet GetCompanySet(string Id, string Username) => WithInterviews(RecordSet("Companies", Id, CompanyLinks), Id,
            "VacancyId IN (SELECT JobNumber FROM Vacancies WHERE CompanyId = @p0) OR ClientId IN (SELECT ContactId FROM Contacts WHERE CompanyId = @p0)");

        static DataSet WithInterviews(DataSet ds, string id, string where)
        {
            if (id != "") ds.Tables["Interviews"].Merge(Db.Select("Interviews", where, id));
            return ds;
        }

        public DataTable GetContactLogs(ArrayList contacts) =>
            Db.Select("LogItems", $"ItemId IN ({string.Join(", ", contacts.Cast<object>().Select((c, i) => "@p" + i))})", contacts.ToArray());

        // The company's branches, and theirs in turn.
        public DataTable GetBranchList(string Id) => Db.Select("BranchCompanies",
            "CompanyId IN (WITH RECURSIVE t(id) AS (SELECT @p0 UNION SELECT b.BranchCompanyId FROM BranchCompanies b JOIN t ON b.CompanyId = t.id) SELECT id FROM t)", Id);

        public DataTable GetCompany(string Id) => Db.Select("Companies", "CompanyId = @p0", Id);

        public DataSet GetVacancySet(string Id) => RecordSet("Vacancies", Id, VacancyLinks);

        public DataTable GetVacancy(string Id) => Db.Select("Vacancies", "JobNumber = @p0", Id);

        public string GetStringKey(string TableName) => Guid.NewGuid().ToString();

        // The user's diary, and the other users' events (Type 1), from the given number of days back onwards.
        public DataTable GetDiary(string user, int days) =>
            Db.Select("DiaryTable", "(Username = @p0 OR Type = @p2) AND ItemDate >= @p1", user, DateTime.Today.AddDays(-days), 1);

        public DataTable SelectFromTable(string Table, string SearchString) =>
            Db.Run($"SELECT * FROM [{Existing(Table)}]" + (string.IsNullOrWhiteSpace(SearchString) ? "" : " WHERE " + SearchString));

        public DataTable SQLQuery(string table, string query) => Db.Run(query, table);

        public DataTable SQLQuery(string query) => Db.Run(query);

        // The searches' company and vacancy results also hold each row's miles from a proximity search's centre (WDS1.DBSearch).
        public DataSet GetEmptyDataSet()
        {
            var ds = Db.EmptySet();
            foreach (var table in new[] { "Companies", "Vacancies" }) ds.Tables[table].Columns.Add("Distance", typeof(double));
            return ds;
        }

        // A blank row whose key is the next number.
        public DataTable NewEntry(string TableName)
        {
            string t = Existing(TableName), id = Db.Query($"SELECT ifnull(max(rowid), 0) + 1 FROM [{t}]").Rows[0][0].ToString();
            Db.Exec($"INSERT INTO [{t}] ([{Db.Key(t)[0]}]) VALUES (@p0)", id);
            return Db.Select(t, $"[{Db.Key(t)[0]}] = @p0", id);
        }

        public string GetItem(string TableName, object Id, string Col) => Convert.ToString(Item(TableName, Id, Col));

        public DateTime GetDateItem(string TableName, object Id, string Col) => Item(TableName, Id, Col) is DateTime d ? d : DateTime.MinValue;

        public DataTable GetContactsIndex(string SearchString) => Db.Run(ContactsIndex + SearchString, "Contacts");

        public DataTable GetCompaniesIndex(string SearchString) => Db.Run(CompaniesIndex + SearchString, "CompaniesIndex");

        public DataTable GetVacanciesIndex(string SearchString) =>
            Db.Run("SELECT JobNumber, VacancyId, Company, CompanyId, JobTitle, Username, AccessList, Status, RegDate FROM Vacancies WHERE " + SearchString, "Vacancies");

        public void StopDataService() => Program.Stop();

        internal static string Existing(string table) => Db.Table(table) ?? throw new DataException("No table " + table);

        // Value of Col in the row of TableName whose primary key is Id (null when there is no such row).
        static object Item(string TableName, object Id, string Col)
        {
            string t = Existing(TableName);
            if (!Db.Has(t, Col)) throw new DataException($"No column {Col} in {t}");
            var rows = Db.Query($"SELECT [{Col}] FROM [{t}] WHERE [{Db.Key(t)[0]}] = @p0", Id).Rows;
            return rows.Count == 0 ? null : rows[0][0];
        }
    }
}
