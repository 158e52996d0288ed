/*
 * An ItemBase menu entry with a name, an icon name and a tag, which raises OnClick when Click is
 * called. MainMenuItemCollection.Add subscribes to that event, which is how a click reaches the
 * owning collection and menu.
 */
using System;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class MainMenuItem : ItemBase
    {
        #region Public Methods

        private string _Name;
        private string _IconName;
        private Object _Tag;

        public event MainMenuItemClickHandler OnClick;

        public MainMenuItem(string name, string iconName, object tag, object parent)
            : base( parent)
        {
            _Name = name;
            _IconName = iconName;
            _Tag = tag;
        }
        #endregion

        #region Public Properties

        public Object Tag
        {
            get { return _Tag; }
            set { _Tag = value; }
        }
       

        public string IconName
        {
            get { return _IconName; }
            set { _IconName = value; }
        }

       
        public string Name
        {
            get { return _Name; }
            set { _Name = value; }
        }
        #endregion

        /// <summary>
        /// Passes this item as the first argument and the caller's source as the second; with no
        /// subscriber the call does nothing.
        /// </summary>
        public void Click(Object source)
        {
            // Trigger the OnClick event.
            if (this.OnClick != null)
                this.OnClick(this, source);
        }
    }
}
