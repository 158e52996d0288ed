/*
 * Abstract base for every object-model element: visibility, enabled, selected and dirty state, a
 * weakly held parent, and a set of events raised through null-checked Notify* methods. Collections
 * subscribe to these events and re-raise them. An item that owns a child collection listens to it
 * through ListenCollection and re-raises its events as its own. In this way notifications climb
 * the tree: item, then collection, then owning item, and so on. ItemEventArgs carries the item
 * affected by add, remove and selection events.
 */
using System;
using System.Collections;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;


namespace RSObjectModel
{
    /// <summary>
    /// Dispose only raises the detach notification; it does not remove the item from any collection
    /// or clear its handlers.
    /// </summary>
    public abstract class ItemBase : IDisposable
    {
        #region Public Members

        ///<summary>
        ///Notification name.  Used when sending the change notification event to observers of this object.
        ///</summary>
        public const string NOTIFICATION_PROPERTY_CHANGE = "Property Change";
        #endregion

        #region Private Members

        bool _Visible = true;
        bool _Enabled = true;
        bool _Selected = false;
        /// <summary>
        /// Starts false and changes only through the IsDirty setter.
        /// </summary>
        bool _IsDirty;

        private WeakReference _Parent;

        #endregion

        #region Constructor

        protected ItemBase(object parent)
        {
            Parent = parent;
        }

        #endregion

        #region Item Events

        public virtual event ItemBeginUpdateHandler OnBeginUpdate;
        public virtual event ItemEndUpdateHandler OnEndUpdate;
        public virtual event ItemSelectHandler OnSelect;
        public virtual event ItemChangeHandler OnChange;
        public virtual event ItemDetachHandler OnDetach;
        public virtual event ItemShowHandler OnShow;
        public virtual event ItemCloseHandler OnClose;
        public virtual event ItemQueryCloseHandler OnQueryClose;
        #endregion

        #region Public Properties

        public bool Visible
        {
            get
            {
                return this._Visible;
            }

            set
            {
                // Acts only on a real change. false to true calls Show, which raises OnShow once;
                // true to false changes the flag and raises nothing; setting the same value does
                // nothing.
                if (this._Visible != value)
                {
                    this._Visible = value;
                    if (value) this.Show();
                }
            }
        }

        public bool Enabled
        {
            get
            {
                return this._Enabled;
            }

            set
            {
                this._Enabled = value;
            }
        }

        public Object Parent
        {
            get
            {
                // Returns null once the parent is collected, and also when it was null from the
                // start.
                if (this._Parent.IsAlive) return (this._Parent.Target);
                else return (null);
            }
            set
            {
                this._Parent = new WeakReference(value);
            }
        }

        /// <summary>
        /// Indicates if this object needs to be saved
        /// </summary>
        public virtual bool IsDirty
        {
            get
            {
                return (_IsDirty);
            }
            set
            {
                _IsDirty = value;
            }
        }

        /// <summary>
        /// Indicates if this object has been selected
        /// </summary>
        public virtual bool Selected
        {
            get
            {
                return (_Selected);
            }
            set
            {
                // Raises the select notification only when the value actually changes, so
                // assigning true twice notifies once.
                bool oldValue = _Selected;
                _Selected = value;
                if (_Selected != oldValue) NotifySelect();
            }
        }

        #endregion

        #region Item Methods

        /// <summary>
        /// Writes the field rather than the Visible property: the setter calls Show, so going
        /// through it would raise OnShow twice. Unlike the setter, Show raises OnShow even when the
        /// item is already visible.
        /// </summary>
        public virtual void Show()
        {
            if (!_Visible) this._Visible = true;
            this.NotifyShow(this, EventArgs.Empty);
        }

        public virtual void Dispose()
        {
            NotifyDetach();
        }

        public virtual void Close()
        {
            NotifyClose(this, EventArgs.Empty);
        }

        /// <summary>
        /// source is ignored. Handlers answer by setting Yes, No or Cancel on e, and the ref lets
        /// them replace the instance the caller reads back.
        /// </summary>
        public virtual void QueryClose(Object source, ref DialogResultArgs e)
        {
            NotifyQueryClose(this, ref e);
        }

        protected virtual void NotifyClose(ItemBase item, EventArgs e)
        {
            if (this.OnClose != null)
                this.OnClose(item, e);
        }

        protected virtual void NotifyQueryClose(ItemBase item, ref DialogResultArgs e)
        {
            if (this.OnQueryClose != null)
                this.OnQueryClose(item, ref e);
        }

        protected virtual void NotifySelect(ItemBase item, EventArgs e)
        {
            // Trigger the Select Event.
            if (this.OnSelect != null)
                this.OnSelect(item, e);
        }

        public virtual void NotifySelect()
        {
            NotifySelect(this, EventArgs.Empty);
        }

        /// <summary>
        /// Wraps changeType in StringArgs and raises OnChange with this item as sender; owning
        /// collections forward it as OnItemChange.
        /// </summary>
        public virtual void NotifyChange(string changeType)
        {
            NotifyChange(this, new StringArgs(changeType));
        }

        protected virtual void NotifyChange(ItemBase item, StringArgs s)
        {
            // Trigger the Method Event.
            if (this.OnChange != null)
                this.OnChange(item, s);
        }

        public virtual void NotifyDetach()
        {
            NotifyDetach(this, EventArgs.Empty);
        }

        protected virtual void NotifyDetach(ItemBase item, EventArgs e)
        {
            if (this.OnDetach != null)
                this.OnDetach(item, e);
        }

        protected virtual void NotifyShow()
        {
            NotifyShow(this, EventArgs.Empty);
        }

        protected virtual void NotifyShow(ItemBase item, EventArgs e)
        {
            if (this.OnShow != null)
                this.OnShow(this, e);
        }

        /// <summary>
        /// Method to notify the ItemCollection of a beginning of a big update
        /// </summary>
        public virtual void BeginUpdate(string name)
        {
            if (OnBeginUpdate != null)
                OnBeginUpdate(this, new StringArgs(name));
        }

        /// <summary>
        /// Method to notify the ItemCollection of end of a big update
        /// </summary>
        public virtual void EndUpdate()
        {
            if (OnEndUpdate != null)
                OnEndUpdate(this, EventArgs.Empty);
        }
        #endregion

        #region Child Collection

        public event CollectionAddHandler OnCollectionAdd;
        public event CollectionRemoveHandler OnCollectionRemove;
        public event CollectionClearHandler OnCollectionClear;
        public event SelectionChangeHandler OnSelectionChanged;

        /// <summary>
        /// Subscribes to seven of the collection's events and re-raises each one as this item's own
        /// event. The collection's select, begin/end update, close and query-close events are not
        /// subscribed here, so they stop at the collection.
        /// </summary>
        protected void ListenCollection(CollectionBase collection)
        {
            // Collection methods
            collection.OnItemCollectionAdd += new CollectionAddHandler(collection_OnAdd);
            collection.OnItemChange += new ItemChangeHandler(collection_OnChange);
            collection.OnItemCollectionClear += new CollectionClearHandler(collection_OnClear);
            collection.OnItemDetach += new ItemDetachHandler(collection_OnDetach);
            collection.OnItemCollectionRemove += new CollectionRemoveHandler(collection_OnRemove);
            collection.OnItemShow += new ItemShowHandler(collection_OnShow);
            collection.OnItemCollectionSelectionChanged += new SelectionChangeHandler(collection_OnSelectionChanged);
        }

        protected void UnsubscribeCollection(CollectionBase collection)
        {
            collection.OnItemCollectionAdd -= new CollectionAddHandler(collection_OnAdd);
            collection.OnItemChange -= new ItemChangeHandler(collection_OnChange);
            collection.OnItemCollectionClear -= new CollectionClearHandler(collection_OnClear);
            collection.OnItemDetach -= new ItemDetachHandler(collection_OnDetach);
            collection.OnItemCollectionRemove -= new CollectionRemoveHandler(collection_OnRemove);
            collection.OnItemShow -= new ItemShowHandler(collection_OnShow);
            collection.OnItemCollectionSelectionChanged -= new SelectionChangeHandler(collection_OnSelectionChanged);
        }

        /// <summary>
        /// Method to listen a selectable collection.  These methods are ONLY applicable to selecatble collections.
        /// </summary>
        protected void ListenCollection(SelectableCollectionBase collection)
        {
            // The cast forces the CollectionBase overload; without it, overload resolution picks
            // this same method and recurses forever. After the cast, collection_OnSelectionChanged
            // is attached to both OnItemCollectionSelectionChanged and OnSelectionChanged.
            ListenCollection((CollectionBase)collection);
            // Selectable collection method only
            collection.OnSelectionChanged += new SelectionChangeHandler(collection_OnSelectionChanged);
        }

        private void collection_OnAdd(CollectionBase collection, ItemEventArgs e)
        {
            if (OnCollectionAdd != null)
                OnCollectionAdd(collection, e);
        }

        /// <summary>
        /// Re-raises a descendant's change as this item's OnChange while keeping the descendant as
        /// sender, so an owner's observers see which child changed.
        /// </summary>
        private void collection_OnChange(ItemBase item, StringArgs s)
        {
            if (OnChange != null)
                OnChange(item, s);
        }

        private void collection_OnClear(CollectionBase collection, EventArgs e)
        {
            if (OnCollectionClear != null)
                OnCollectionClear(collection, e);
        }

        private void collection_OnDetach(ItemBase item, EventArgs e)
        {
            if (OnDetach != null)
                OnDetach(item, e);
        }

        private void collection_OnRemove(CollectionBase collection, ItemEventArgs e)
        {
            if (OnCollectionRemove != null)
                OnCollectionRemove(collection, e);
        }

        private void collection_OnShow(ItemBase item, EventArgs e)
        {
            if (OnShow != null)
                OnShow(item, e);
        }

        private void collection_OnSelectionChanged(CollectionBase collection, ItemEventArgs e)
        {
            if (OnSelectionChanged != null)
                OnSelectionChanged(collection, e);
        }

        private void item_OnBeginUpdate(ItemBase item, StringArgs s)
        {
            if (this.OnBeginUpdate != null)
                this.OnBeginUpdate(item, s);
        }
        private void item_OnEndUpdate(ItemBase item, EventArgs e)
        {
            if (OnEndUpdate != null)
                OnEndUpdate(item, e);
        }
        private void item_OnClose(ItemBase item, EventArgs e)
        {
            if (this.OnClose != null)
                this.OnClose(item, e);
        }

        private void item_OnQueryClose(ItemBase item, ref DialogResultArgs e)
        {
            if (this.OnQueryClose != null)
                this.OnQueryClose(item, ref e);
        }
        #endregion
    }

    /// <summary>
    /// Carries the item affected by a collection add, remove or selection event, as a public field.
    /// </summary>
    public class ItemEventArgs : EventArgs
    {
        #region Public Properties

        public ItemBase Item;

        #endregion

        #region Class Constructor

        public ItemEventArgs(ItemBase item)
        {
            Item = item;
        } 

        #endregion

    }  

   
}
