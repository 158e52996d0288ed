/*
 * Holds six service references, each exposed through a plain get/set property. The constructor
 * sets none of them, so each property reads null until the host assigns it. Application creates
 * one instance and shares it through its static DataService property.
 */
namespace RSObjectModel
{
    public class DataService
    {
        #region Public Members
        private GarteLix.TalraTo _rsfiles;
        private GarteLix.RSFunctions1 _rsfunctions;
        private GarteLix.RSProperties1 _rsproperties;
        private GarteLix.Invoicing _invoicing;
        private GarteLix.WDS1 _wds;
        private GarteLix.RSDatasave1 _rsdatasave;
        
        #endregion

        #region Constructor

        /// <summary>
        /// The parent argument is not stored; the object keeps no link back to its creator.
        /// </summary>
        public DataService(object parent)
        {

        }

        #endregion

        #region Public Properties

        /// <summary>
        /// Properties are named differently from their backing fields; each property simply stores
        /// and returns its field.
        /// </summary>
        public GarteLix.Invoicing InvoiceServer
        {
            get { return _invoicing; }
            set { _invoicing = value; }
        }


        public GarteLix.TalraTo DataFiles
        {
            get { return _rsfiles; }
            set { _rsfiles = value; }
        }

        public GarteLix.RSFunctions1 DataServer
        {
            get { return _rsfunctions; }
            set { _rsfunctions = value; }
        }

        public GarteLix.RSProperties1 DataProperties
        {
            get { return _rsproperties; }
            set { _rsproperties = value; }
        }


        public GarteLix.WDS1 WDSSearch
        {
            get { return _wds; }
            set { _wds = value; }
        }

        public GarteLix.RSDatasave1 Datasave
        {
            get { return _rsdatasave; }
            set { _rsdatasave = value; }
        }

        #endregion
    }
}
