/*
 * An ItemBase with a name and a tag that also holds strong references to a Document and a Tab. The
 * constructor leaves those two references null, so callers link them afterwards. The links go one
 * way only: nothing here updates the Document or Tab.
 */
using System;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;


namespace RSObjectModel
{
    public class Inspector : ItemBase
    {
        #region Constructor

        public Inspector(string name, object tag, object parent) : base(parent)
        {
            _Name = name;
            _Tag = tag;
        }

        #endregion

        #region Public Properties

        private string _Name;
        private Object _Tag;
        /// <summary>
        /// A normal (strong) reference, unlike the weak Parent, so an inspector keeps its document
        /// alive while it is reachable.
        /// </summary>
        private Document _Document;
        private Tab _Tab;

        public Document Document
        {
            get { return _Document; }
            set { _Document = value; }
        }

        public Tab Tab
        {
            get { return _Tab; }
            set { _Tab = value; }
        }

        public Object Tag
        {
            get { return _Tag; }
            set { _Tag = value; }
        }

        public string Name
        {
            get { return _Name; }
            set { _Name = value; }
        }

        #endregion
    }
}
