/*
 * Typed list of Menu objects with lookup by name. Unlike the item collections it hooks no events
 * when adding, and New only constructs a Menu without adding it.
 */
using System.Collections;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for MenuCollection.
	/// </summary>
	public class MenuCollection : CollectionBase
	{
		public MenuCollection(object parent) : base(parent)
		{
			
		}

		public int Add(Menu Menu)
		{
			return base.Add(Menu);
		}

		public void Remove(Menu Menu)
		{
			base.Remove(Menu);
		}

		public Menu this[int index]
		{
			get
			{
				return (Menu) base[index];
			}
			set
			{
				base[index]=value;
			}
		}

		public Menu this[string name]
		{
			get
			{
				// Linear scan; returns the first Menu whose Name matches, or null when none does.
				foreach(Menu t in this)
					if(t.Name==name)
						return t;

				return null;
			}
		}

		public Menu New (string name, string iconName, object tag, object parent)
		{
			return new Menu(name, iconName, tag, parent);
			
		}
	}
}
