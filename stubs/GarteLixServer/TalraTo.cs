// Stand-in for the data server: TalraTo, the file store; files live under the files folder, addressed by relative backslash paths.
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Linq;

namespace GarteLix
{
    public class TalraTo : MarshalByRefObject
    {
        // The full path of a relative reference such as "Templates\Emails\a.htm"; references leaving the store are refused.
        internal static string Full(string fileRef)
        {
            string root = Program.Files + Path.DirectorySeparatorChar;
            string full = Path.GetFullPath(Path.Combine(root, fileRef.Replace('\\', '/').TrimStart('/')));
            return full.StartsWith(root) || full + Path.DirectorySeparatorChar == root ? Matched(full) : throw new UnauthorizedAccessException(fileRef);
        }

        // An existing file or folder whatever the case of the name asked for, as the Windows server finds it.
        static string Matched(string full)
        {
            if (File.Exists(full) || Directory.Exists(full) || Path.GetDirectoryName(full) == null) return full;
            string folder = Matched(Path.GetDirectoryName(full)), name = Path.GetFileName(full);
            return (Directory.Exists(folder) ? Directory.GetFileSystemEntries(folder).FirstOrDefault(e => string.Equals(Path.GetFileName(e), name, StringComparison.OrdinalIgnoreCase)) : null) ?? Path.Combine(folder, name);
        }

        internal static string Written(string fileRef)
        {
            string full = Full(fileRef);
            Directory.CreateDirectory(Path.GetDirectoryName(full));
            return full;
        }

        static ArrayList Names(string folder) =>
            new ArrayList(Directory.Exists(Full(folder)) ? Directory.GetFiles(Full(folder)).Select(Path.GetFileName).OrderBy(n => n).ToArray() : new string[0]);

        public ArrayList GetFilesInFolder(string folder) => Names(folder);

        public string GetFileAsString(string FileRef) => File.ReadAllText(Full(FileRef));

        public bool SaveStringToFile(string sText, string FileRef)
        {
            File.WriteAllText(Written(FileRef), sText);
            return true;
        }

        public bool SaveFile(string FileRef, byte[] Content)
        {
            File.WriteAllBytes(Written(FileRef), Content);
            return true;
        }

        public byte[] GetFile(string FileRef) => File.ReadAllBytes(Full(FileRef));

        public bool FileExists(string Filename) => File.Exists(Full(Filename));

        public bool DeleteFile(string Filename)
        {
            if (!FileExists(Filename)) return false;
            File.Delete(Full(Filename));
            return true;
        }

        public bool MoveFile(string Source, string Target)
        {
            if (!FileExists(Source) || FileExists(Target)) return false;
            File.Move(Full(Source), Written(Target));
            return true;
        }

        // CVs are kept under CVDatabase\<MMyyyy>\ (not yet assigned) and CandidatesCVs\<MMyyyy>\ (assigned);
        // the selection is a DataTable.Select filter over Filename, Folder, DateAdded and Assigned.
        public DataTable GetCVList(string Selection)
        {
            var dt = new DataTable("CVs");
            dt.Columns.Add("Filename");
            dt.Columns.Add("Folder");
            dt.Columns.Add("DateAdded", typeof(DateTime));
            dt.Columns.Add("Assigned", typeof(bool));
            foreach (var (folder, assigned) in new[] { ("CVDatabase", false), ("CandidatesCVs", true) })
                if (Directory.Exists(Full(folder)))
                    foreach (var f in Directory.GetFiles(Full(folder), "*", SearchOption.AllDirectories))
                        dt.Rows.Add(Path.GetFileName(f), Path.GetDirectoryName(f).Substring(Full(folder).Length).Trim('/').Replace('/', '\\'), File.GetLastWriteTime(f), assigned);
            var result = dt.Clone();
            foreach (var row in dt.Select(Selection)) result.ImportRow(row);
            return result;
        }

        public int GetCVsCount() => Directory.Exists(Full("CVDatabase")) ? Directory.GetFiles(Full("CVDatabase"), "*", SearchOption.AllDirectories).Length : 0;

        // A folder that does not exist gives no list at all (callers test for Nothing).
        public ArrayList GetTemplatesList(string folder) => Directory.Exists(Full(@"Templates\" + folder)) ? Names(@"Templates\" + folder) : null;

        public bool SaveDataSet(string FileRef, DataSet ds)
        {
            ds.WriteXml(Written(FileRef));
            return true;
        }
    }
}
