/*
 * Exposes a remotable service class whose public methods each carry a SOAP action and, as shown,
 * return their type's default value without reading any argument or state. The class derives from
 * MarshalByRefObject, so remote callers reach it through a proxy and each call runs on the hosted
 * instance rather than on a copy. There are no fields, so the methods share no state and need no
 * call order.
 */
using System;
using System.Collections;
using System.Data;

namespace GarteLix {
    /// <summary>
    /// Serializable and ComVisible also expose the type to COM clients, and the SoapType attribute
    /// fixes the XML namespaces that the SOAP formatter writes for this type, so they must stay as
    /// clients expect.
    /// </summary>
    [System.Serializable]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.Remoting.Metadata.SoapType(XmlNamespace="http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.10.204%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull", XmlTypeNamespace="http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.10.204%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull")]
    public class RSProperties1 : System.MarshalByRefObject {
        /// <summary>
        /// Each SoapMethod attribute sets the SOAPAction value that routes a SOAP request to its
        /// method, so renaming a method without updating this value puts the two out of step.
        /// </summary>
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#ServerTime")]
        public int ServerTime() {
            // Yields 0, as every int-returning method in this class does.
            return default(int);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#GetSubDataSet")]
        public System.Data.DataSet GetSubDataSet(System.Collections.ArrayList Tables) {
            // Yields null whatever Tables holds, including a null or empty list.
            return default(System.Data.DataSet);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#GetEmptyTable")]
        public System.Data.DataTable GetEmptyTable(string name) {
            // Yields null for any name, so callers get no table object.
            return default(System.Data.DataTable);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#GetCount")]
        public int GetCount(string sql) {
            // The sql text is never read or run, so the result is 0.
            return default(int);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#GetDataTables")]
        public System.Collections.ArrayList GetDataTables() {
            return default(System.Collections.ArrayList);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#Ping")]
        public string Ping() {
            return default(string);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#DataCounts")]
        public System.Collections.ArrayList DataCounts() {
            return default(System.Collections.ArrayList);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#Export")]
        public string Export() {
            return default(string);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#RegisterClient")]
        public int RegisterClient(string Name) {
            return default(int);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#GetExpiryDate")]
        public System.DateTime GetExpiryDate() {
            // default(DateTime) is DateTime.MinValue, so any comparison with the current time
            // finds this value earlier.
            return default(System.DateTime);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#SecurityCode")]
        public string SecurityCode(string sSecurityCode) {
            // Yields null regardless of sSecurityCode.
            return default(string);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#GetSecurityCode")]
        public string GetSecurityCode() {
            return default(string);
        }
        
        [System.Runtime.Remoting.Metadata.SoapMethod(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.RSProperties1/GarteLix#GetItemsCount")]
        public int GetItemsCount(string table, string filter) {
            // Yields 0 for any table and filter pair, including nulls.
            return default(int);
        }
        
        /// <summary>
        /// A public parameterless constructor lets remoting and COM create instances without
        /// arguments.
        /// </summary>
        public RSProperties1() {
        }
    }
}
