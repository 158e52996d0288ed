using System;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for TabCollection.
	/// </summary>
	public class TabCollection : SelectableCollectionBase
	{
		public new Tab Selected
		{
			get
			{
				return (Tab)base.Selected;
			}
			set
			{
				base.Selected = value;
			}
		}

		/// <summary>
		/// Tabs always use single selection.
		/// </summary>
		public TabCollection(object parent) : base(false, parent)
		{
			
		}

		public int Add(Tab tab)
		{
			// Register to listen to the closing item events
			tab.OnClose+= new ItemCloseHandler(tab_OnClose);

			return base.Add(tab);
		}

		public new void Remove (Tab tab)
		{
			base.Remove (tab);
		}

		public Tab this[int index]
		{
			get
			{
				return (Tab)base[index];
			}
			set
			{
				base[index]=value;
			}
		}

		public Tab New (string name, Document document)
		{
			return new Tab(name, document);
		}

		public Tab GetTabForDocument(Document document)
		{
			// Return the tab referring to this document.  Null if none.
			foreach(Tab t in this)
			{
				// The match is by reference, and the first tab found is returned.
				if(t.Document==document)
					return t;
			}
			return null;
		}

		private void tab_OnClose (ItemBase item, EventArgs e)
		{
			if(item is Tab)
				Remove ((Tab) item);
		}
	}
}
