/*
 * SelectableCollectionBase hooks each added item's OnSelect through this signature.
 */
using System;

namespace RSObjectModel
{
	public delegate void ItemSelectHandler (ItemBase item, EventArgs e);
}
