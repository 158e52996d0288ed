/*
 * Defines a service class that derives from MarshalByRefObject, so remoting hands callers in other
 * application domains a proxy to one server-side instance rather than a copy. Each public method
 * carries a SOAP action so SOAP remoting can route calls to it. As written, every method that
 * returns a value returns null and AddGeoCodes does nothing, so callers must handle null results.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections;

namespace GarteLix
{
    /// <summary>
    /// The SoapType namespaces and each method's SoapAction must match what SOAP clients send, or
    /// their calls will not bind to these methods.
    /// </summary>
    [Serializable]
    [System.Runtime.Remoting.Metadata.SoapType(XmlNamespace="http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.10.204%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull", XmlTypeNamespace="http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.10.204%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class WDS1 : System.MarshalByRefObject
	{
        #region methods

        #region statistics

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#WDS3Search")]
        public System.Data.DataTable WDS3Search(String folder, String searchString) {
			// Returns null for any folder and search string, so no result table reaches the
			// caller.
			return null;
        }

        #endregion

        #region maps
        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#CVSearchContacts")]
        public System.Data.DataTable CVSearchContacts(String folder, String searchString) {
			return null;
        }
        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#ProximitySearch")]
        public System.Data.DataTable ProximitySearch(System.Collections.Hashtable proximityParams) {
			return null;
		}

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#AddGeoCodes")]
        public void AddGeoCodes(String table, String Id, Int32 x, Int32 y, SqlConnection connection) {
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#GetGeoCodes")]
        public System.Collections.Hashtable GetGeoCodes(String postcode) {
			// No geocode lookup is made for the postcode, so callers receive null rather than an
			// empty hashtable.
			return null;
		}
        #endregion

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#ContactsByName")]
        public System.Data.DataTable ContactsByName(String name, Int32 descriptor) {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#CompaniesByName")]
        public System.Data.DataTable CompaniesByName(String name) {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#GetSearches")]
        public System.Data.DataSet GetSearches(String userName, String teamName) {
            return null;
        }

        [System.Runtime.Remoting.Metadata.SoapMethodAttribute(SoapAction="http://schemas.microsoft.com/clr/nsassem/GarteLix.WDS1/GarteLix#DBSearch")]
        public System.Data.DataTable DBSearch(Hashtable searchObj, DataTable Items) {
            return null;
        }
        #endregion methods
    }
}
