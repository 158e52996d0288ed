/*
 * Declares a remotable class that derives from MarshalByRefObject and carries SOAP attributes, so
 * remote callers reach it through a proxy. Its methods cover file reading and writing, moving and
 * deleting, folder and template listing, a CV list and count, DataSet load and save, a post call,
 * a ping and a key getter. Every method ignores its arguments and returns a fixed default: null
 * for reference results, false for bool results and 0 for the count. The class holds no fields, so
 * calls share no state and need no order.
 */
using System;
using System.Data;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.Remoting.Metadata;

namespace GarteLix
{
    /// <summary>
    /// SoapType sets the XML namespaces used for this type under the SOAP formatter, and each
    /// SoapMethod below sets the SOAPAction a client sends for that call.
    /// </summary>
    [Serializable]
    [ComVisible(true)]
    [SoapType(XmlNamespace = "http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.11.33%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull", XmlTypeNamespace = "http://schemas.microsoft.com/clr/nsassem/GarteLix/GarteLix%2C%20Version%3D2.1.11.33%2C%20Culture%3Dneutral%2C%20PublicKeyToken%3Dnull")]
    public class TalraTo : MarshalByRefObject
    {
        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetFilesInFolder")]
        public ArrayList GetFilesInFolder(String folder)
        {
        	// Returns null for any folder, so callers must test for null rather than for an empty
        	// list.
        	return null;
        }


        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#TwitterPost")]
        public bool TwitterPost(String Id,String Text)
        {
        	// False for every Id and Text, so a caller cannot tell a rejected post from any other
        	// outcome.
        	return false;
        }





        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetFileAsString")]
        public String GetFileAsString(String FileRef)
        {
        	return null;
        }


        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#SaveStringToFile")]
        public bool SaveStringToFile(String sText, String FileRef)
        {
        	// SaveStringToFile, SaveFile, DeleteFile and MoveFile all return false whatever they
        	// are passed.
        	return false;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#SaveFile")]
        public bool SaveFile(String FileRef, byte[] Content)
        {
        	return false;
        }


        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetFile")]
        public byte[] GetFile(string FileRef)
        {
        	return null;
        }





        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#FileExists")]
        public bool FileExists(String Filename)
        {
       		// False for any name, including null or an empty string.
       		return false;
        }



        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#DeleteFile")]
        public bool DeleteFile(String Filename)
        {
        	return false;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#MoveFile")]
        public bool MoveFile(String Source, String Target)
        {
        	return false;
        }




        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#Ping")]
        public string Ping()
        {
        	return null;
        }




        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetCVList")]
        public DataTable GetCVList(string Selection)
        {
        	return null;
        }

        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetCVsCount")]
        public int GetCVsCount()
        {
        	// Returns 0 no matter what GetCVList would yield; the two methods share nothing here.
        	return 0;
        }



        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetTemplatesList")]
        public ArrayList GetTemplatesList(String folder)
        {
        return null;
        }


        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetDataSet")]
        public DataSet GetDataSet(String FileRef) 
        {
            return null;
        }



        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#SaveDataSet")]
        public bool SaveDataSet(String FileRef, DataSet ds) {
            // The DataSet argument is never read or changed.
            return false;
        }




        [SoapMethod(SoapAction = "http://schemas.microsoft.com/clr/nsassem/GarteLix.TalraTo/GarteLix#GetStringKey")]
        public string GetStringKey() 
        {
			return null;
        }

        /// <summary>
        /// Public parameterless constructor; it sets nothing because the class has no fields.
        /// </summary>
        public TalraTo()
        {
        }
    }
}
