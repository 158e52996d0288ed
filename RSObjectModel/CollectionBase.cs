/*
 * Abstract base for the object model's collections, built on System.Collections.CollectionBase.
 * Add subscribes the collection to every event of the added item, claims the item's parent if it
 * is unset, marks the collection dirty and raises OnItemCollectionAdd. Remove does the reverse for
 * items it actually contains. Each item event is re-raised through the collection's own events,
 * keeping the original sender. As a result, an owner listening to the collection
 * (ItemBase.ListenCollection) hears events from every item and, through nested forwarding, from
 * deeper collections too. The parent is held only weakly.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Security;
using System.Runtime;
using System.Runtime.CompilerServices;

namespace RSObjectModel
{
    /// <summary>
    /// The name matches the framework base class, so the base is fully qualified.
    /// </summary>
    public abstract class CollectionBase : System.Collections.CollectionBase
    {
        #region Private Members

        /// <summary>
        /// Set to true by Add and Remove; nothing in this class resets it, so clearing it is up to
        /// callers through IsDirty.
        /// </summary>
        private bool _IsDirty;
        /// <summary>
        /// A WeakReference, so the collection does not keep its parent alive.
        /// </summary>
        private WeakReference _Parent;

        #endregion

        #region Collection Events

        public event ItemChangeHandler OnItemChange;
        public event ItemDetachHandler OnItemDetach;
        public event ItemShowHandler OnItemShow;
        #endregion

        #region Public Methods

        public event ItemSelectHandler OnItemSelect;
        public event ItemBeginUpdateHandler OnItemBeginUpdate;
        public event ItemEndUpdateHandler OnItemEndUpdate;
        public event ItemCloseHandler OnItemClose;
        public event ItemQueryCloseHandler OnItemQueryClose;
        public event CollectionAddHandler OnItemCollectionAdd;
        public event CollectionRemoveHandler OnItemCollectionRemove;
        public event CollectionClearHandler OnItemCollectionClear;
        public event SelectionChangeHandler OnItemCollectionSelectionChanged;
        #endregion

        #region Public Properties

        public Object Parent
        {
            get
            {
                // Returns null once the parent has been collected. A null parent also reads back
                // as null, because a WeakReference to null is not alive.
                if (this._Parent.IsAlive) return (this._Parent.Target);
                else return (null);
            }
            set
            {
                // Each assignment creates a new WeakReference; assigning null makes later reads
                // return null.
                this._Parent = new WeakReference(value);
            }
        }

        /// <summary>
        /// Indicates if this object needs to be saved
        /// </summary>
        public bool IsDirty
        {
            get
            {
                return _IsDirty;
            }
            set
            {
                _IsDirty = value;
            }
        }
        #endregion

        #region Constructors
        protected CollectionBase(object parent)
        {
            Parent = parent;
        }
        #endregion

        #region Collection Methods

        /// <summary>
        /// Order: subscribe to the item, claim its parent if none, mark dirty, append, and then
        /// notify. The return value is the index from IList.Add. A null item throws at the first
        /// subscription, before anything has changed. Nothing rejects duplicates, and adding the
        /// same item twice subscribes twice, so each of its events is forwarded twice. An item that
        /// already has a parent keeps it.
        /// </summary>
        protected virtual int Add(ItemBase item)
        {
            ListenChildItem(item);
            if (null == item.Parent) item.Parent = this;
            IsDirty = true;
            int objectPosition = this.List.Add(item);
         
            if (this.OnItemCollectionAdd != null)
                this.OnItemCollectionAdd(this, new ItemEventArgs(item));

            return objectPosition;
        }

        /// <summary>
        /// An item not in the list is ignored: no dirty flag and no event. Unsubscribing happens
        /// after OnItemCollectionRemove, and it removes one subscription per handler. The item's
        /// Parent is left as it was.
        /// </summary>
        public virtual void Remove(ItemBase item)
        {
            if (this.List.Contains(item))
            {
                IsDirty = true;
                this.List.Remove(item);

                if (this.OnItemCollectionRemove != null)
                    this.OnItemCollectionRemove(this, new ItemEventArgs(item));

                UnsubscribeChildItem(item);
            }
        }

        /// <summary>
        /// Hides the base Clear rather than overriding it, so a call through a
        /// System.Collections.CollectionBase reference skips this logic. For 3 items it removes
        /// index 2, then 1, then 0, raising three remove events, and then raises
        /// OnItemCollectionClear once. That clear event is raised even when the list was already
        /// empty.
        /// </summary>
        public new void Clear()
        {
            while (this.List.Count > 0)
            {
                ItemBase item = this[this.List.Count - 1];
                Remove(item);
            }

            if (this.OnItemCollectionClear != null)
                this.OnItemCollectionClear(this, EventArgs.Empty);

        }

        public bool Contains(ItemBase item)
        {
            return this.List.Contains(item);
        }

        /// <summary>
        /// The setter writes the slot directly: unlike Add, it does no subscription, Parent
        /// assignment, dirty marking or event.
        /// </summary>
        protected ItemBase this[int index]
        {
            get
            {
                return (ItemBase)this.List[index];
            }
            set
            {
                this.List[index] = value;
            }
        }

        /// <summary>
        /// Gives code elsewhere in the assembly access to the protected indexer.
        /// </summary>
        internal ItemBase ItemAt(int index)
        {
            return this[index];
        }

        public int IndexOf(ItemBase item)
        {
            return this.List.IndexOf(item);
        }

        /// <summary>
        /// Appends the items from index to the end into col's inner list. This bypasses col's Add,
        /// so col gets no subscriptions, events or dirty flag. Example: Count 5 and index 2 copies
        /// 3 items. An index equal to Count copies nothing, and an index above Count gives a
        /// negative array size, which throws.
        /// </summary>
        public void CopyTo(CollectionBase col, int index)
        {
            ItemBase[] items = new ItemBase[this.Count - index];
            this.InnerList.CopyTo(index, items, 0, items.Length);
            col.InnerList.AddRange(items);
        }

        /// <summary>
        /// The item_* handlers below re-raise with the original item or collection as sender, so
        /// subscribers can tell which element acted, not just which collection holds it.
        /// </summary>
        private void item_OnShow(ItemBase item, EventArgs e)
        {
            if (this.OnItemShow != null)
                this.OnItemShow(item, e);
        }

        private void item_OnChange(ItemBase item, StringArgs s)
        {
            if (this.OnItemChange != null)
                this.OnItemChange(item, s);
        }

        private void item_OnDetach(ItemBase item, EventArgs e)
        {
            if (this.OnItemDetach != null)
                this.OnItemDetach(item, e);
        }

        /// <summary>
        /// Subscribes one forwarding handler per item event; it must be balanced by
        /// UnsubscribeChildItem when the item leaves the collection.
        /// </summary>
        protected void ListenChildItem(ItemBase item)
        {
            item.OnChange += new ItemChangeHandler(item_OnChange);
            item.OnDetach += new ItemDetachHandler(item_OnDetach);
            item.OnSelect += new ItemSelectHandler(item_OnSelect);
            item.OnShow += new ItemShowHandler(item_OnShow);
            item.OnBeginUpdate += new ItemBeginUpdateHandler(item_OnBeginUpdate);
            item.OnEndUpdate += new ItemEndUpdateHandler(item_OnEndUpdate);

            // Collection methods
            item.OnCollectionAdd += new CollectionAddHandler(item_OnCollectionAdd);
            item.OnCollectionClear += new CollectionClearHandler(item_OnCollectionClear);
            item.OnCollectionRemove += new CollectionRemoveHandler(item_OnCollectionRemove);
            item.OnSelectionChanged += new SelectionChangeHandler(item_OnSelectionChanged);
            item.OnClose += new ItemCloseHandler(item_OnClose);
            item.OnQueryClose += new ItemQueryCloseHandler(item_OnQueryClose);
        }

        /// <summary>
        /// The delegates are newly created but compare equal by target and method, so each -=
        /// removes a handler added by ListenChildItem.
        /// </summary>
        protected void UnsubscribeChildItem(ItemBase item)
        {
            item.OnChange -= new ItemChangeHandler(item_OnChange);
            item.OnDetach -= new ItemDetachHandler(item_OnDetach);
            item.OnSelect -= new ItemSelectHandler(item_OnSelect);
            item.OnShow -= new ItemShowHandler(item_OnShow);
            item.OnBeginUpdate -= new ItemBeginUpdateHandler(item_OnBeginUpdate);
            item.OnEndUpdate -= new ItemEndUpdateHandler(item_OnEndUpdate);

            // Collection methods
            item.OnCollectionAdd -= new CollectionAddHandler(item_OnCollectionAdd);
            item.OnCollectionClear -= new CollectionClearHandler(item_OnCollectionClear);
            item.OnCollectionRemove -= new CollectionRemoveHandler(item_OnCollectionRemove);
            item.OnSelectionChanged -= new SelectionChangeHandler(item_OnSelectionChanged);
            item.OnClose -= new ItemCloseHandler(item_OnClose);
            item.OnQueryClose -= new ItemQueryCloseHandler(item_OnQueryClose);
        }

        private void item_OnSelect(ItemBase item, EventArgs e)
        {
            // Trigger the Select Event.
            if (this.OnItemSelect != null)
                this.OnItemSelect(item, e);
        }

        /// <summary>
        /// Forwards a nested collection's add with that inner collection as sender, so listeners
        /// can tell it apart from this collection's own OnItemCollectionAdd raised in Add.
        /// </summary>
        private void item_OnCollectionAdd(CollectionBase collection, ItemEventArgs item)
        {
            // Trigger the added event.
            if (this.OnItemCollectionAdd != null)
                this.OnItemCollectionAdd(collection, item);
        }

        private void item_OnCollectionClear(CollectionBase collection, EventArgs e)
        {
            if (this.OnItemCollectionClear != null)
                this.OnItemCollectionClear(collection, e);
        }

        private void item_OnCollectionRemove(CollectionBase collection, ItemEventArgs item)
        {
            if (this.OnItemCollectionRemove != null)
                this.OnItemCollectionRemove(collection, item);
        }

        private void item_OnSelectionChanged(CollectionBase collection, ItemEventArgs item)
        {
            if (this.OnItemCollectionSelectionChanged != null)
                this.OnItemCollectionSelectionChanged(collection, item);
        }

        private void item_OnBeginUpdate(ItemBase item, StringArgs e)
        {
            if (OnItemBeginUpdate != null)
                OnItemBeginUpdate(item, e);
        }
        private void item_OnEndUpdate(ItemBase item, EventArgs e)
        {
            if (OnItemEndUpdate != null)
                OnItemEndUpdate(item, e);
        }
        private void item_OnClose(ItemBase item, EventArgs e)
        {
            if (this.OnItemClose != null)
                this.OnItemClose(item, e);

        }

        /// <summary>
        /// e stays by ref all the way through, so answers a handler writes into DialogResultArgs
        /// reach the item that called QueryClose.
        /// </summary>
        private void item_OnQueryClose(ItemBase item, ref DialogResultArgs e)
        {
            if (this.OnItemQueryClose != null)
                this.OnItemQueryClose(item, ref e);
        }

        #endregion
    }
}
