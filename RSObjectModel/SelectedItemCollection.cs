/*
 * Plain list of ItemBase references forming a selection; it adds no behaviour, and its owner
 * reacts to the add, remove and clear events raised by the base collection.
 */
using System.Collections;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for SelectedItemCollection.
	/// </summary>
	public class SelectedItemCollection : CollectionBase
	{
		public SelectedItemCollection(object parent) : base(parent)
		{
			
		}

		public int Add(ItemBase item)
		{
			return base.Add(item);
		}

		public void Remove (ItemBase item)
		{
			base.Remove (item);
		}

		public ItemBase this[int index]
		{
			get
			{
				return base[index];
			}
			set
			{
				base[index]=value;
			}
		}
	}
}
