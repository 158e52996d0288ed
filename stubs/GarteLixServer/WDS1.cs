// Stand-in for the data server: WDS1, the searches (names, companies, saved searches, CV text, proximity) over the SQLite store and the files.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text.RegularExpressions;

namespace GarteLix
{
    public class WDS1 : MarshalByRefObject
    {
        const double MetresPerMile = 1609.344;

        public DataTable ContactsByName(string name, int descriptor) => Db.Keyed(Db.Query(RSFunctions1.ContactsIndex +
            "(LastName LIKE @p0 OR FirstName LIKE @p0 OR DisplayName LIKE @p0) AND Descriptor = @p1", name + "%", descriptor), "Contacts");

        public DataTable CompaniesByName(string name) => Db.Keyed(Db.Query(RSFunctions1.CompaniesIndex + "CompanyName LIKE @p0", name + "%"), "Companies");

        // The user's own searches, the public ones and the team's, with their items.
        public DataSet GetSearches(string userName, string teamName)
        {
            const string mine = "Originator = @p0 OR Access = 'Public' OR (TeamCode = @p1 AND @p1 <> '')";
            var ds = new DataSet();
            ds.Tables.Add(Db.Select("Searches", mine, userName, teamName ?? ""));
            ds.Tables.Add(Db.Select("SearchItems", $"SearchId IN (SELECT SearchId FROM Searches WHERE {mine})", userName, teamName ?? ""));
            return ds;
        }

        // Runs a search: each item named in SearchString becomes a condition on the searched table, combined as the string says.
        public DataTable DBSearch(Hashtable searchObj, DataTable Items)
        {
            string searchFor = (string)searchObj["SearchFor"];
            string table = searchFor == "Companies" || searchFor == "Vacancies" ? searchFor : "Contacts", key = Db.Key(table)[0];
            var args = new List<object>();
            string P(object v) { args.Add(v); return "@p" + (args.Count - 1); }
            string In(string ids) => $"[{key}] IN ({ids})";
            Hashtable centre = null;

            string Condition(string name)
            {
                var item = Items.Rows.Cast<DataRow>().First(r => string.Equals((string)r["Name"], name, StringComparison.OrdinalIgnoreCase));
                string field = item["SearchField"].ToString(), value = item["StringValue"].ToString(), oper = item["Operator"].ToString();
                switch (item["SearchType"].ToString())
                {
                    case "Properties" when field.Equals("Sector", StringComparison.OrdinalIgnoreCase) && table != "Vacancies":
                        string like = P(oper == "Equals" ? value : oper == "StartsWith" ? value + "%" : "%" + value + "%");
                        return $"(Sector LIKE {like} OR {In($"SELECT i.ObjectId FROM SectorInstances i JOIN Sectors s ON i.SectorId = s.SectorId WHERE s.Sector LIKE {like}")})";
                    case "Properties":
                    case "JobRelated":
                        if (Db.Has(table, field)) return Compare($"[{field}]", oper, value, item["IsNumeric"] is true, P);
                        if (!Db.Has("Candidates", field)) throw new DataException("No search field " + field);
                        return In($"SELECT ContactId FROM Candidates WHERE {Compare($"[{field}]", oper, value, item["IsNumeric"] is true, P)}");
                    case "KeySkills":
                    case "PrimarySkills":
                        return In($"SELECT i.ObjectId FROM SkillInstances i JOIN Skills s ON i.SkillId = s.SkillId WHERE s.Skill = {P(value)} AND s.SkillType = {(item["SearchType"].ToString() == "KeySkills" ? 0 : 1)} AND i.HitsCount >= {P(item["HitsCount"] is DBNull ? 1 : item["HitsCount"])}");
                    case "Segments":
                        return In($"SELECT i.ObjectId FROM SgmtInstances i JOIN Segments s ON i.SegmentId = s.SegmentId WHERE s.Segment = {P(value)}");
                    case "Salary":
                        return In($"SELECT ContactId FROM Candidates WHERE SalaryWanted <= {P(decimal.Parse(value, CultureInfo.InvariantCulture))} AND SalaryWanted <> 0");
                    case "HotList":
                        return In($"SELECT ObjectId FROM HotLists WHERE Type = {(table == "Companies" ? 1 : 0)} AND Username = {P(searchObj["Originator"])}");
                    case "AllHotLists":
                        return In($"SELECT ObjectId FROM HotLists WHERE Type = {(table == "Companies" ? 1 : 0)}");
                    case "Clearances":
                        return In("SELECT ContactId FROM Certifications WHERE " + (item["CertificateId"].ToString() != ""
                            ? "CertificateId = " + P(item["CertificateId"]) : Compare($"[{field}]", oper, value, item["IsNumeric"] is true, P)));
                    case "Languages":
                        return In($"SELECT a.Id FROM Attachments a JOIN Status s ON a.Ref = s.StatusId WHERE a.AttachmentType = 42 AND s.StatusValue = {P(value)}");
                    case "TempAvailability":
                        return In($"SELECT OperativeId FROM Availability WHERE Designator LIKE 'Available%' AND date(StartDate) = {P(DateTime.Parse(value).ToString("yyyy-MM-dd"))}");
                    case "TempsUnknown":
                        string day = P(DateTime.Parse(value).ToString("yyyy-MM-dd"));
                        return $"[{key}] NOT IN (SELECT OperativeId FROM Availability WHERE date(StartDate) <= {day} AND date(EndDate) >= {day} AND OperativeId IS NOT NULL)";
                    case "Proximity":
                        centre = GeoCodes(value);
                        return Near(value, decimal.Parse(oper, CultureInfo.InvariantCulture), P);
                    case "CVs":
                        return In(string.Join(", ", CVContacts("CVSummaries", value).Select(P).DefaultIfEmpty("NULL")));
                    default:
                        throw new NotSupportedException("Search type " + item["SearchType"]);
                }
            }

            string where = Parse((string)searchObj["SearchString"], Condition, (l, op, r) => $"({l} {(op == "NOT" ? "AND NOT" : op)} {r})");
            string scope = searchFor == "Candidates" ? "Descriptor = 2" + (searchObj["IncludePlaced"] is true ? "" : " AND ContactId NOT IN (SELECT ContactId FROM Candidates WHERE Placed = 1)")
                : searchFor == "Clients" ? "Descriptor = 1" : searchFor == "Vacancies" ? "Status = 0" : "1";
            var found = Db.Select(table, $"{scope} AND {where}", args.ToArray());
            AddColumns(found, centre, searchFor == "Candidates");
            return found;
        }

        // What the results show: miles from the proximity centre (none without one), and of each candidate key skills and bookings held.
        static void AddColumns(DataTable dt, Hashtable centre, bool candidates)
        {
            dt.Columns.Add("Distance", typeof(double));
            if (candidates)
            {
                dt.Columns.Add("KeySkills");
                dt.Columns.Add("PrevAssigned", typeof(int));
            }
            foreach (DataRow r in dt.Rows)
            {
                if (centre != null && centre.Count > 0 && !(r["GridEast"] is DBNull) && !(r["GridNorth"] is DBNull))
                {
                    double dx = Convert.ToDouble(r["GridEast"]) - Convert.ToDouble(centre["XCoord"]), dy = Convert.ToDouble(r["GridNorth"]) - Convert.ToDouble(centre["YCoord"]);
                    r["Distance"] = Math.Round(Math.Sqrt(dx * dx + dy * dy) / MetresPerMile, 1);
                }
                if (!candidates) continue;
                r["KeySkills"] = string.Join(", ", Db.Query("SELECT s.Skill FROM SkillInstances i JOIN Skills s ON i.SkillId = s.SkillId WHERE i.ObjectId = @p0 AND s.SkillType = 0",
                    r["ContactId"]).Rows.Cast<DataRow>().Select(x => x[0].ToString()));
                r["PrevAssigned"] = Convert.ToInt32(Db.Query("SELECT COUNT(*) FROM Contracts2 WHERE OperativeId = @p0", r["ContactId"]).Rows[0][0]);
            }
        }

        // "=", "LIKE" or a range on one column; dates given as text take the whole day.
        static string Compare(string column, string oper, string value, bool numeric, Func<object, string> p)
        {
            DateTime day = default;
            bool isDate = !numeric && DateTime.TryParse(value, out day);
            object v = numeric ? (object)decimal.Parse(value, CultureInfo.InvariantCulture) : value;
            switch (oper)
            {
                case "Equals":
                    return isDate ? $"{column} >= {p(day.Date)} AND {column} <= {p(day.Date.AddDays(1).AddSeconds(-1))}" : $"{column} = {p(v)}";
                case "Contains": return $"{column} LIKE {p("%" + value + "%")}";
                case "StartsWith": return $"{column} LIKE {p(value + "%")}";
                case "<=": return $"{column} <= {p(isDate ? day.Date.AddDays(1).AddSeconds(-1) : v)}";
                case ">=": return $"{column} >= {p(isDate ? day.Date : v)}";
                default: throw new NotSupportedException("Operator " + oper);
            }
        }

        // Left to right with AND, OR and NOT ("and not") of equal rank, brackets grouping; terms side by side are ANDed.
        static T Parse<T>(string text, Func<string, T> term, Func<T, string, T, T> join)
        {
            var tokens = Regex.Matches(text, "\"[^\"]*\"|\\(|\\)|[^\\s()]+").Cast<Match>().Select(m => m.Value).ToList();
            int i = 0;
            T Term()
            {
                if (tokens[i] != "(") return term(tokens[i++].Trim('"'));
                i++;
                T inner = Expr();
                i++;
                return inner;
            }
            T Expr()
            {
                T left = Term();
                while (i < tokens.Count && tokens[i] != ")")
                {
                    string op = tokens[i].ToUpperInvariant();
                    if (op == "AND" || op == "OR" || op == "NOT") i++; else op = "AND";
                    left = join(left, op, Term());
                }
                return left;
            }
            return Expr();
        }

        // Files of the folder whose text fits the search, as store references, with the number of hits.
        static IEnumerable<(string Ref, string Path, int Hits)> SearchFiles(string folder, string searchString)
        {
            string root = TalraTo.Full(folder);
            if (!Directory.Exists(root)) yield break;
            foreach (var f in Directory.GetFiles(root, "*", SearchOption.AllDirectories))
            {
                string text = Text(f);
                if (!Parse(searchString, t => text.IndexOf(t, StringComparison.OrdinalIgnoreCase) >= 0, (l, op, r) => op == "OR" ? l || r : op == "NOT" ? l && !r : l && r))
                    continue;
                int hits = Regex.Matches(searchString, "\"[^\"]*\"|[^\\s()\"]+").Cast<Match>().Select(m => m.Value.Trim('"'))
                    .Where(t => t != "AND" && t != "OR" && t != "NOT").Sum(t => Regex.Matches(text, Regex.Escape(t), RegexOptions.IgnoreCase).Count);
                yield return (folder.TrimEnd('\\') + "\\" + f.Substring(root.Length + 1).Replace('/', '\\'), f, hits);
            }
        }

        // Word documents (.docx) are read from their XML, other files as plain text.
        internal static string Text(string file)
        {
            if (!file.EndsWith(".docx", StringComparison.OrdinalIgnoreCase)) return File.ReadAllText(file);
            using (var zip = ZipFile.OpenRead(file))
            using (var r = new StreamReader(zip.GetEntry("word/document.xml").Open()))
                return Regex.Replace(r.ReadToEnd(), "<[^>]+>", " ");
        }

        // Columns as the client reads them from a desktop-search result; ItemPathDisplay is "C:\" + the store reference.
        public DataTable WDS3Search(string folder, string searchString)
        {
            var dt = new DataTable("Results");
            dt.Columns.Add("SYSTEM.FILENAME");
            dt.Columns.Add("System.ItemFolderPathDisplay");
            dt.Columns.Add("SYSTEM.ItemPathDisplay");
            dt.Columns.Add("SYSTEM.DATECREATED", typeof(DateTime));
            dt.Columns.Add("System.Search.HitCount", typeof(int));
            foreach (var f in SearchFiles(folder, searchString))
                dt.Rows.Add(Path.GetFileName(f.Path), f.Ref.Substring(0, f.Ref.LastIndexOf('\\')), @"C:\" + f.Ref, File.GetCreationTime(f.Path), f.Hits);
            return dt;
        }

        // Contacts whose attached CV (by its store reference) fits the search.
        static IEnumerable<string> CVContacts(string folder, string searchString)
        {
            var refs = SearchFiles(folder, searchString).Select(f => (object)f.Ref).ToArray();
            if (refs.Length == 0) return new string[0];
            return Db.Query($"SELECT DISTINCT Id FROM Attachments WHERE Ref IN ({string.Join(", ", refs.Select((r, i) => "@p" + i))})", refs)
                .Rows.Cast<DataRow>().Select(r => r[0].ToString()).ToList();
        }

        public DataTable CVSearchContacts(string folder, string searchString)
        {
            var ids = CVContacts(folder, searchString).Cast<object>().ToArray();
            return Db.Select("Contacts", $"ContactId IN ({string.Join(", ", ids.Select((r, i) => "@p" + i).DefaultIfEmpty("NULL"))})", ids);
        }

        // Keys: CentreCode (postcode), Table, Radius (miles), Operator, AccessControl (team code, "" for none).
        public DataTable ProximitySearch(Hashtable proximityParams)
        {
            string table = RSFunctions1.Existing((string)proximityParams["Table"]), team = (string)proximityParams["AccessControl"] ?? "";
            var args = new List<object>();
            string P(object v) { args.Add(v); return "@p" + (args.Count - 1); }
            string where = Near((string)proximityParams["CentreCode"], Convert.ToDecimal(proximityParams["Radius"], CultureInfo.InvariantCulture), P);
            if (team != "") where += $" AND (AccessList LIKE {P("%" + team + "%")} OR AccessList = '' OR AccessList IS NULL)";
            return Db.Select(table, where, args.ToArray());
        }

        // Grid references (metres) within the radius of the postcode's; nothing when the postcode has none, nor a record at 0 / 0 (none found).
        static string Near(string postcode, decimal miles, Func<object, string> p)
        {
            var centre = GeoCodes(postcode);
            if (centre.Count == 0) return "0";
            string x = p(centre["XCoord"]), y = p(centre["YCoord"]), r = p((double)miles * MetresPerMile);
            return $"((GridEast <> 0 OR GridNorth <> 0) AND (GridEast - {x}) * (GridEast - {x}) + (GridNorth - {y}) * (GridNorth - {y}) <= {r} * {r})";
        }

        // The stand-in's own made-up postcodes with their grid references (metres east, north): the postcode stand-in's three,
        // a few miles apart, and one far away.
        static readonly (string Code, int East, int North)[] Postcodes =
            { ("ZZ1 1AA", 450000, 250000), ("ZZ1 2AB", 453000, 252000), ("ZZ9 9ZZ", 458000, 259000), ("ZZ5 5ZZ", 350000, 550000) };

        // The grid reference of the postcode (or, for an outward code such as "ZZ1", of one in that district); empty when it is unknown.
        static Hashtable GeoCodes(string postcode)
        {
            string code = (postcode ?? "").Replace(" ", "").ToUpperInvariant();
            var found = Postcodes.FirstOrDefault(c => c.Code.Replace(" ", "") == code || c.Code.StartsWith(code + " "));
            return found.Code == null ? new Hashtable() : new Hashtable { ["XCoord"] = found.East, ["YCoord"] = found.North };
        }

        public Hashtable GetGeoCodes(string postcode) => GeoCodes(postcode);
    }
}
