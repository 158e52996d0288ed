/*
 * A named menu with a tag that owns a MenuItemCollection. It forwards that collection's item and
 * collection events through ItemBase.ListenCollection and re-raises its clicks as its own OnClick
 * event.
 */
using System;
using System.Collections;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class Menu :ItemBase
    {
        #region Public Methods

        private string _Name;
        private Object _Tag;
        /// <summary>
        /// Assigned only in the constructor, so Items is non-null once construction finishes.
        /// </summary>
        private MenuItemCollection _Items;

        public event MenuItemClickHandler OnClick;

        #endregion 

        #region Public Properties

        public MenuItemCollection Items
        {
            get { return _Items; }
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

        #region  Constructor

        public Menu( string name, string iconName, object tag, object parent)
            : base(parent)
        {
            _Name = name;
            _Tag = tag;
            _Items = new MenuItemCollection(parent);
            ListenCollection(_Items);
            // The click subscription is what connects a menu item's click to this menu's OnClick;
            // without it, clicks stop at the collection.
            _Items.OnClick += new MenuItemClickHandler(_Items_OnClick);
        }

        #endregion
     
        /// <summary>
        /// Passes the clicked item and the original source on unchanged to subscribers of this
        /// menu.
        /// </summary>
        private void _Items_OnClick(MenuItem item, Object source)
        {
            // Trigger the OnClick event.
            if (this.OnClick != null)
                this.OnClick(item, source);
        }
    }
}
