/*
 * Keeps three views of a selection in step: the SelectedItems list, the single current Selected
 * item and each item's own Selected flag. Items report flag changes through OnSelect, and the
 * collection updates SelectedItems. The add, remove and clear events of SelectedItems then set the
 * current item and raise OnSelectionChanged. In single-select mode, setting Selected replaces the
 * list with that one item. In multi-select mode the list can hold many items, and Selected follows
 * the most recently added one.
 */
using System;
using System.Collections;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for SelectableCollectionBase.
	/// </summary>
	public abstract class SelectableCollectionBase : CollectionBase
	{
		public event SelectionChangeHandler OnSelectionChanged;

		private bool _MultiSelect=true;
		public bool MultiSelect
		{
			get
			{
				return _MultiSelect;
			}
			set
			{
				_MultiSelect=value;
			}

		}

		/// <summary>
		/// Passes the item whose state changed; the clear path passes null.
		/// </summary>
		public void NotifySelectionChanged(ItemBase selectedItem)
		{
			if(OnSelectionChanged!=null)
				OnSelectionChanged(this, new ItemEventArgs(selectedItem));
		}

		private ItemBase _Selected;
		public readonly SelectedItemCollection SelectedItems;
     
		public ItemBase Selected
		{
			get
			{
				return _Selected;
			}
			set
			{
				// Assigning the current value again is a no-op, so no events fire.
				if(value!=_Selected)
				{
					if(value==null)
						SelectedItems.Clear();

					else
					{
						// An item already listed leaves the list alone; otherwise the list becomes
						// just this item, e.g. selecting C while A and B are selected clears A and
						// B, adds C, and fires a clear event then an add event.
						if(!SelectedItems.Contains(value))
						{
							SelectedItems.Clear();
							SelectedItems.Add(value);
						}
							
						// Any re-entry through item_OnSelect finds the item already listed and
						// current, so the list is not changed a second time.
						if(!value.Selected)
							value.Selected=true;
					}
					// The SelectedItems add event usually sets _Selected already; this assignment
					// also covers an item that was listed but not current.
					_Selected=value;
				}
			}
		}


		protected SelectableCollectionBase(bool multiSelect, object parent) : base(parent)
		{
			MultiSelect=multiSelect;
			
			// The handlers below compare the sender with SelectedItems, so only this list drives
			// _Selected and the notifications.
			SelectedItems = new SelectedItemCollection(this);
			SelectedItems.OnItemCollectionAdd+=new CollectionAddHandler(SelectedItems_OnAdd);
			SelectedItems.OnItemCollectionClear+=new CollectionClearHandler(SelectedItems_OnClear);
			SelectedItems.OnItemCollectionRemove+=new CollectionRemoveHandler(SelectedItems_OnRemove);
		}

		/// <summary>
		/// Every member gets its OnSelect hooked here, so derived typed Add methods must route
		/// through this override.
		/// </summary>
		protected override int Add (ItemBase item) 
		{   
			// Add Event Handling to item
			item.OnSelect+=new ItemSelectHandler(item_OnSelect);
			return base.Add(item);
		}

		private void item_OnSelect(ItemBase item, EventArgs e)
		{
			// Receive notification of if an item is selected or de-selected
			if(item.Parent!=this)
				return;

			// Multi-select mirrors each flag into the list without duplicates. Single-select makes
			// a newly flagged item current, which replaces the list, and empties the list when a
			// listed item is unflagged.
			if(MultiSelect)
			{
				// We need to carefully made single and multi-selected items
				if(item.Selected)
				{
					// The check prevents a duplicate entry and a second add notification when the
					// flag is set again.
					if(!SelectedItems.Contains(item))
						SelectedItems.Add(item);
				}
				else
					SelectedItems.Remove(item);
			}
			else
			{
				// We need to be in sync with selected for single selection
				if(item.Selected)
					Selected=item;
				else if(SelectedItems.Contains(item))
					SelectedItems.Clear();
			}
		}

		/// <summary>
		/// The selection is cleared first so listeners get the null notification while the items
		/// are still present. This hides the base Clear rather than overriding it, so a call
		/// through a base reference skips this step.
		/// </summary>
		public new void Clear()
		{
			Selected=null;
			base.Clear ();
		}

		/// <summary>
		/// The newest addition becomes current, which is why Selected follows the last item added
		/// in multi-select.
		/// </summary>
		private void SelectedItems_OnAdd(CollectionBase collection, ItemEventArgs e)
		{
			if(collection==SelectedItems)
			{
				ItemBase item = e.Item;
				_Selected=item;
				NotifySelectionChanged(item);
			}

		}

		/// <summary>
		/// Emptying the list drops the current item and notifies with null.
		/// </summary>
		private void SelectedItems_OnClear(CollectionBase collection, EventArgs e)
		{
			if(collection==SelectedItems)
			{
				_Selected=null;
				NotifySelectionChanged(null);
			}
		}

		/// <summary>
		/// Unflags the removed item; if it was current, multi-select falls back to the last
		/// remaining entry (removing C from A, B, C makes B current), while single-select leaves
		/// nothing current. Each step notifies with the removed item, so one removal can raise two
		/// events.
		/// </summary>
		private void SelectedItems_OnRemove(CollectionBase collection, ItemEventArgs e)
		{
			if(collection==SelectedItems)
			{
				ItemBase item = e.Item;
				if(item.Selected)
				{
					item.Selected=false;
					NotifySelectionChanged(item);
				}

				if(Selected==item)
				{
					if(MultiSelect)
					{
						// Select the next item down if it exists
						if(SelectedItems.Count>0)
							_Selected=SelectedItems[SelectedItems.Count-1];
						else
							_Selected=null;
						NotifySelectionChanged(item);
					}
					else
					{
						// Select nothing
						_Selected=null;
						NotifySelectionChanged(item);
					}
				}
			}
		}
	}
}
