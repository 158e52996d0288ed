/*
 * Typed list of toolbars that funnels item clicks from every added toolbar into one OnClick. This
 * is the last stage of the chain from item, to item list, to toolbar. Name lookup returns the
 * first match or null.
 */
using System.Collections;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for ToolBarCollection.
	/// </summary>
	public class ToolBarCollection : CollectionBase
	{
		public event ToolBarItemClickHandler OnClick;
		
		public ToolBarCollection(object parent) : base(parent)
		{
			
		}

		public int Add(ToolBar ToolBar)
		{
			ToolBar.OnClick+=new ToolBarItemClickHandler(ToolBar_OnClick);
			return base.Add(ToolBar);
		}

		public void Remove(ToolBar ToolBar)
		{
			base.Remove(ToolBar);
		}

		public ToolBar this[int index]
		{
			get
			{
				return (ToolBar) base[index];
			}
			set
			{
				base[index]=value;
			}
		}

		public ToolBar this[string name]
		{
			get
			{
				foreach(ToolBar t in this)
					if(t.Name==name)
						return t;

				return null;
			}
		}

		/// <summary>
		/// Parents the new toolbar to this collection but does not add it; Add is still needed for
		/// its clicks to be forwarded.
		/// </summary>
		public ToolBar New (string name)
		{
			return new ToolBar(name, this);
		}

		private void ToolBar_OnClick(ToolBarItem item, object source)
		{
			if(OnClick!=null)
				OnClick(item, source);
		}
	}
}
