/*
 * Declares a remotable class whose public methods take identifiers, user names, table names,
 * search strings or query text and return ADO.NET DataSet or DataTable objects, strings or a
 * DateTime. Each method carries a SOAP action URI that names the method after a hash sign. The
 * class holds no fields, so its methods share no state and may be called in any order. As written,
 * the data methods all return null, GetDateItem throws when it unboxes null, and StopDataService
 * does nothing.
 */
using System;
using System.Runtime.Remoting;
using System.Data;
using System.Data.SqlClient;
using System.Collections;

namespace GarteLix
{
    /// <summary>
    /// Deriving from MarshalByRefObject means an instance passed across an application domain
    /// boundary is reached through a proxy instead of being copied by value.
    /// </summary>
    [Serializable]
    [System.Runtime.Remoting.Metadata.SoapTypeAttribute(XmlNamespace="http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.0.10.112%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull", XmlTypeNamespace="http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.0.10.112%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class RSFunctions1 : MarshalByRefObject
    {       
        /// <summary>
        /// The SoapAction is the URI a SOAP message carries to select this method.
        /// </summary>
        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetContactSet")]
        public System.Data.DataSet GetContactSet(string Id)
        {
            // Returns null for any Id, including null or empty, so callers must check the result
            // before reading tables from it.
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetContact")]
        public System.Data.DataTable GetContact(string Id)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetCompanySet")]
        public System.Data.DataSet GetCompanySet(string Id, string Username)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetContactLogs")]
        public System.Data.DataTable GetContactLogs(System.Collections.ArrayList contacts)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetBranchList")]
        public System.Data.DataTable GetBranchList(string Id)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetCompany")]
        public System.Data.DataTable GetCompany(string Id)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetVacancySet")]
        public System.Data.DataSet GetVacancySet(string Id)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetVacancy")]
        public System.Data.DataTable GetVacancy(string Id)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetStringKey")]
        public string GetStringKey(string TableName)
        {
            // Returns a null string whatever table name is given.
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetMenuTables")]
        public System.Data.DataSet GetMenuTables()
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetDeskTop")]
        public DataTable GetDeskTop(string user)
        {
            return null;
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetDiary")]
        public System.Data.DataTable GetDiary(string user, int days)
        {
            // Neither the user nor the day count is read, so a zero or negative days value gives
            // the same null result as any other.
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#SelectFromTable")]
        public DataTable SelectFromTable(string Table, string SearchString)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#SQLQuery")]
        public System.Data.DataTable SQLQuery(string table, string query)
        {
            return null;
        }

        /// <summary>
        /// This overload reuses the SoapAction of the two-argument SQLQuery, so the action URI
        /// alone cannot tell the two overloads apart.
        /// </summary>
        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#SQLQuery")]
        public System.Data.DataTable SQLQuery(string query)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetEmptyDataSet")]
        public System.Data.DataSet GetEmptyDataSet()
        {
            // Returns null rather than a DataSet with no tables, so reading Tables on the result
            // throws a NullReferenceException.
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#NewEntry")]
        public System.Data.DataTable NewEntry(string TableName)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetItem")]
        public string GetItem(string TableName, object Id, string Col)
        {
            // Id is typed object, so keys of any type can be passed; the result is null whatever
            // the table, key or column.
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetDateItem")]
        public DateTime GetDateItem(string TableName, object Id, string Col)
        {
            // Casting a null object reference to the DateTime value type unboxes null, which
            // throws NullReferenceException at run time, so this method never returns a value and
            // callers only ever see the exception.
            return ((DateTime)((object)(null)));
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetOperatives")]
        public System.Data.DataTable GetOperatives(string Id)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetVacanciesSummary")]
        public System.Data.DataSet GetVacanciesSummary()
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#InterviewList")]
        public System.Data.DataSet InterviewList(string Username)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetContactsIndex")]
        public System.Data.DataTable GetContactsIndex(string SearchString)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetCompaniesIndex")]
        public System.Data.DataTable GetCompaniesIndex(string SearchString)
        {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#GetVacanciesIndex")]
        public System.Data.DataTable GetVacanciesIndex(string SearchString)
        {
            return null;
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSFunctions1/GarteLix#StopDataService")]
        public void StopDataService()
        {
        }
    }
}
