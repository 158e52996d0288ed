/*
 * Typed list of toolbar items that hooks each added item's click and re-raises it on its own
 * OnClick, which the owning ToolBar subscribes to. Items can be found by name or by tag, and in
 * both cases the first match wins.
 */
using System.Collections;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for ToolBarItemCollection.
	/// </summary>
	public class ToolBarItemCollection : CollectionBase
	{
		public event ToolBarItemClickHandler OnClick;
		
		public ToolBarItemCollection(object parent) : base(parent)
		{
			
		}

		public int Add(ToolBarItem ToolBarItem)
		{
			ToolBarItem.OnClick+=new ToolBarItemClickHandler(ToolBarItem_OnClick);
			return base.Add(ToolBarItem);
		}

		public void Remove(ToolBarItem ToolBarItem)
		{
			base.Remove(ToolBarItem);
		}

		public ToolBarItem this[int index]
		{
			get
			{
				return (ToolBarItem) base[index];
			}
			set
			{
				base[index]=value;
			}
		}

		public ToolBarItem this[string name]
		{
			get
			{
				foreach(ToolBarItem t in this)
					if(t.Name==name)
						return t;

				return null;
			}
		}

		public ToolBarItem New (string name, string iconName, object tag)
		{
			// Parents the item to this list but leaves adding it to the caller.
			return new ToolBarItem(name, iconName, tag, this);
		}

		private void ToolBarItem_OnClick(ToolBarItem item, object source)
		{
			if(OnClick!=null)
				OnClick(item, source);
		}

		public ToolBarItem FindByTag(object tag)
		{
			// Both sides are typed object, so == compares references; two separately boxed equal
			// values do not match. If no item matches, the method returns null.
			foreach(ToolBarItem t in this)
				if(t.Tag==tag)
					return t;

			return null;
		}
	}
}
