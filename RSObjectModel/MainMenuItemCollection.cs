/*
 * A CollectionBase of MainMenuItem entries that adds click forwarding on top of the base event
 * plumbing. Add subscribes to the entry's OnClick before the base Add subscribes to its other
 * events. Lookups are provided by index, by exact name and by tag.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    public class MainMenuItemCollection : CollectionBase
    {
        #region Public Methods

        public event MainMenuItemClickHandler OnClick;

        public MainMenuItemCollection(object parent)
            : base(parent)
        {
        }

        /// <summary>
        /// Each call adds one click subscription, so adding the same item twice makes each of its
        /// clicks reach OnClick twice.
        /// </summary>
        public int Add(MainMenuItem MainMenuItem)
        {
            MainMenuItem.OnClick += new MainMenuItemClickHandler(MainMenuItem_OnClick);
            return base.Add(MainMenuItem);
        }

        public void Remove(MainMenuItem MainMenuItem)
        {
            base.Remove(MainMenuItem);
        }

        #endregion

        #region Public Properties

        public MainMenuItem this[int index]
        {
            get { return (MainMenuItem)base[index]; }
            // Assigning through the indexer skips both the click subscription and the base event
            // subscriptions.
            set { base[index] = value; }
        }

        /// <summary>
        /// Case-sensitive linear scan; the first matching name wins, and a miss returns null.
        /// </summary>
        public MainMenuItem this[string name]
        {
            get
            {
                foreach (MainMenuItem item in this)
                {
                    if (item.Name == name)
                    {
                        return item;
                    }
                }
                return null;
            }
        }

        /// <summary>
        /// The new item's parent is this collection, but it is not added; Add must still be called
        /// for its clicks to be forwarded.
        /// </summary>
        public MainMenuItem New( string name, string iconName, object tag)
        {
            return new MainMenuItem(name, iconName, tag, this);
        }

        #endregion

        private void MainMenuItem_OnClick(MainMenuItem item, Object source)
        {
            // Trigger the OnClick event.
            if (this.OnClick != null)
                this.OnClick(item, source);
        }

        /// <summary>
        /// Return MainMenuItem item from tag object
        /// </summary>
        public MainMenuItem FindByTag(object tag)
        {
            foreach (MainMenuItem item in this)
            {
                if (item.Tag == tag)
                {
                    return item;
                }
            }
            return null;
        }
    }
}
