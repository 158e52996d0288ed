/*
 * An ItemBase identified by a name and carrying a free-form tag; all of its events and state come
 * from ItemBase.
 */
using System;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class Explorer : ItemBase
    {

        /// <summary>
        /// Neither name nor tag is checked, so null values are stored as given.
        /// </summary>
        public Explorer(string name, object tag, object parent) : base(parent)
        {
             _Name = name;
             _Tag = tag;
        }

        #region Public Properties

        private string _Name;
        private Object _Tag;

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
