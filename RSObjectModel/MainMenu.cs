/*
 * A top-level menu that owns a MainMenuItemCollection parented to itself. It listens to that
 * collection twice: its OnClick is re-raised as the menu's OnClick, and the general item and
 * collection events are forwarded through ItemBase.ListenCollection. A click therefore travels
 * from MainMenuItem.Click through the collection's OnClick to this menu's OnClick.
 */
using System;
using System.Collections;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class MainMenu : ItemBase
    {
        #region Public Methods

        private string _Name;
        /// <summary>
        /// readonly and created in the constructor, so Items is never null and cannot be replaced.
        /// </summary>
        private readonly MainMenuItemCollection _Items;
        private Object _Tag;
            
        public event MainMenuItemClickHandler OnClick;

        #endregion

        #region Public Properties

        public MainMenuItemCollection Items
        {
            get { return _Items; }
        }

       
        public string Name
        {
            get { return _Name; }
            set { _Name = value; }
        }
        #endregion

        #region Constructors

        public MainMenu( string name, object parent) : base(parent)
        {
            _Name = name;
            // The collection is parented to this menu, so items built by its New get the
            // collection as their parent.
            _Items = new MainMenuItemCollection(this);
            _Items.OnClick += new MainMenuItemClickHandler(_Items_OnClick);
            // MainMenuItemCollection derives from CollectionBase, not the selectable base, so the
            // CollectionBase overload is the one bound here.
            ListenCollection(_Items);
        }


        #endregion

       /// <summary>
       /// Forwards the clicked item and the original source unchanged, so subscribers to the menu
       /// see which item was clicked.
       /// </summary>
       private void _Items_OnClick(MainMenuItem item, Object source)
        {            // Trigger the OnClick event.
            if (this.OnClick != null)
                this.OnClick(item, source);
        }

        public Object Tag
        {
            get { return _Tag; }
            set { _Tag = value; }
        }
    }
}
