/*
 * Exposes a remotable class whose public methods each carry a SOAP action and take data sets,
 * strings, hashtables or lists. Every body ignores its arguments and either returns a fixed
 * default (false, null or 0) or returns nothing. The class has no fields, so calls share no state
 * and may come in any order.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Security.Cryptography;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.Remoting.Metadata;

namespace GarteLix
{
    /// <summary>
    /// Deriving from MarshalByRefObject means remote callers work through a proxy and run against
    /// the server-side instance. Serializable and ComVisible also mark it for serialization and
    /// COM.
    /// </summary>
    [Serializable]
    [ComVisible(true)]
    [SoapType(XmlNamespace = "http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.11.33%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull", XmlTypeNamespace = "http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.11.33%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull")]
    public class RSDatasave1 : MarshalByRefObject
    {
        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#BackupDatabase")]
        public bool BackupDatabase()
        {
            // Always false, so a caller that treats true as success sees failure on every call.
            return false;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#ClientClosed")]
        public void ClientClosed(string Name)
        {
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#DBUpdate")]
        public DataTable DBUpdate(DataSet ds, DateTime loadTime)
        {
            // Null for any ds and loadTime, so a caller reading the returned table must check for
            // null first.
            return null;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#SaveData")]
        public string SaveData(DataSet ds)
        {
            // Null for any ds, including a null one.
            return null;
        }

        /// <summary>
        /// Uses the same SoapAction string as the one-argument overload, so the two differ only by
        /// the extra DateTime parameter.
        /// </summary>
        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#SaveData")]
        public DataTable SaveData(DataSet ds, DateTime loadTime)
        {
            return null;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#MenusUpdated")]
        public void MenusUpdated()
        {
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#ChangeUser")]
        public string ChangeUser(string FromUser, string ToUser)
        {
            // Null whatever FromUser and ToUser hold, even when they are equal.
            return null;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#FullChangeUser")]
        public string FullChangeUser(string FromUser, string ToUser)
        {
            return null;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#IncrementItem")]
        public int IncrementItem(string Table, string Id, string Col)
        {
            // Returns 0 for every Table, Id and Col, including null or empty strings.
            return 0;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#DeleteItem")]
        public bool DeleteItem(string ItemType, string Id)
        {
            return false;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#SQLNonQuery")]
        public bool SQLNonQuery(string command)
        {
            // The command text is never run, and the result is false for any input.
            return false;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#ReSkillCandidates")]
        public int ReSkillCandidates(string sector)
        {
            // A count of 0 comes back for every sector.
            return 0;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#AddCandidateSkills")]
        public int AddCandidateSkills(string sector, ArrayList skills)
        {
            // The skills list is not read, so an empty or null list also yields 0.
            return 0;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#SetStringItem")]
        public bool SetStringItem(Hashtable Params)
        {
            // Params is never read, so a null or empty Hashtable gives the same false.
            return false;
        }
        
        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#GetStringKey")]
        public string GetStringKey()
        {
            return null;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#SendData")]
        public bool SendData(String site, DataSet diffgram)
        {
            // Neither site nor diffgram is used, and the result is always false.
            return false;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSDatasave1/GarteLix#SendFile")]
        public bool SendFile(String site, string filename)
        {
            // The filename is never opened, and the result is always false.
            return false;
        }
    }
}
