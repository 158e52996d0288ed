/*
 * Exposes invoicing operations as a remotable object, with each method's SOAP action fixed by an
 * attribute. Every method ignores its arguments and returns null, or 0 for the invoice number.
 */
using System;
using System.Data;
using System.Runtime.InteropServices;
using System.Runtime.Remoting.Metadata;


namespace GarteLix
{
	/// <summary>
	/// Deriving from MarshalByRefObject means remote clients call this object through a proxy
	/// instead of receiving a copy, and ComVisible lets COM clients see it.
	/// </summary>
	[Serializable]
	[SoapType(XmlNamespace = "http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D1.0.0.0%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull", XmlTypeNamespace = "http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D1.0.0.0%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull")]
	[ComVisible(true)]
	public class Invoicing: MarshalByRefObject
	{
		[SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.Invoicing/GarteLix#GetInvoiceSet")]
		public System.Data.DataSet GetInvoiceSet(string Id)
		{
			return null;
		}

		[SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.Invoicing/GarteLix#GetInvoicesIndex")]
		public System.Data.DataTable GetInvoicesIndex(string searchString)
		{
			return null;
		}

		[SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.Invoicing/GarteLix#GetInvoices")]
		public System.Data.DataTable GetInvoices(string searchString)
		{
			return null;
		}

		/// <summary>
		/// Returns null whatever DataSet and load time are passed, including a null DataSet.
		/// </summary>
		[SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.Invoicing/GarteLix#SaveInvoices")]
		public System.Data.DataTable SaveInvoices(System.Data.DataSet ds, System.DateTime loadTime)
		{
			return null;
		}

		/// <summary>
		/// Returns 0 for any office id, including null or empty.
		/// </summary>
		[SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.Invoicing/GarteLix#GetNextInvoiceNo")]
		public int GetNextInvoiceNo(string officeId)
		{
			return 0;
		}

		[SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.Invoicing/GarteLix#GetUsers")]
		public System.Data.DataTable GetUsers()
		{
			return null;
		}

	}
}
