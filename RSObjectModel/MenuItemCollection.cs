/*
 * Typed list of MenuItem objects that forwards every added item's click to one collection-level
 * OnClick, so a listener subscribes once instead of per item. Name lookup returns the first match
 * or null.
 */
using System.Collections;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for MenuItemCollection.
	/// </summary>
	public class MenuItemCollection : CollectionBase
	{
		public event MenuItemClickHandler OnClick;

		public MenuItemCollection(object parent) : base(parent)
		{
			
		}

		public int Add(MenuItem MenuItem)
		{
			// The click handler is hooked before the base add, so the item is wired by the time it
			// appears in the list.
			MenuItem.OnClick+=new MenuItemClickHandler(MenuItem_OnClick);
			return base.Add(MenuItem);
		}

		public void Remove(MenuItem MenuItem)
		{
			base.Remove(MenuItem);
		}

		public MenuItem this[int index]
		{
			get
			{
				return (MenuItem) base[index];
			}
			set
			{
				base[index]=value;
			}
		}

		public MenuItem this[string name]
		{
			get
			{
				foreach(MenuItem t in this)
					if(t.Name==name)
						return t;

				return null;
			}
		}

		/// <summary>
		/// Constructs only; the result must go through Add before its clicks reach this
		/// collection's OnClick.
		/// </summary>
		public MenuItem New (string name, string title, string iconName, object tag, object parent)
		{
			return new MenuItem(name, title, iconName, tag, parent);
			
		}

		private void MenuItem_OnClick(MenuItem item, object source)
		{
			if(OnClick!=null)
				OnClick(item, source);
		}
	}
}
