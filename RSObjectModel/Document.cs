/*
 * An ItemBase describing one open record: a display name, a type string, an id, and three loosely
 * typed slots for an inspector, an inspector type and a data object. The constructor leaves those
 * slots null for callers to fill in. Selection, visibility, events and the weak parent come from
 * ItemBase.
 */
using System;
using System.ComponentModel;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class Document : ItemBase
    {
        #region Constructor

        /// <summary>
        /// id arrives as a string but is stored as Object, and the Id setter later accepts any
        /// object.
        /// </summary>
        public Document(string name, string type, string id, Object parent)
            : base(parent)
        {
            _Type = type;
            _Id = id;
            _Name = name;
            // These are already null by default; the assignments only make the starting state
            // explicit.
            _DataObject = null;
            _Inspector = null;
            _InspectorType = null;
        }

        #endregion

        #region Public Properties

        private string _Name;
        private string _Type;
        private Object _Id;
        private Object _Inspector;
        private Object _DataObject;
        private Object _InspectorType;

        
        public Object InspectorType
        {
            get { return _InspectorType; }
            set { _InspectorType = value; }
        }



        public Object Inspector
        {
            get { return _Inspector; }
            set { _Inspector = value; }
        }



        public Object DataObject
        {
            get { return _DataObject; }
            set { _DataObject = value; }
        }



        /// <summary>
        /// Exposes _Type under the name RSType.
        /// </summary>
        public string RSType
        {
            get { return _Type; }
            set { _Type = value; }
        }



        public Object Id
        {
            get { return _Id; }
            set { _Id = value; }
        }



        public string Name
        {
            get { return _Name; }
            set { _Name = value; }
        }
        #endregion
    }
}
