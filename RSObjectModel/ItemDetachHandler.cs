/*
 * Callback signature for an item being detached, with plain EventArgs.
 */
using System;

namespace RSObjectModel
{
	public delegate void ItemDetachHandler (ItemBase item, EventArgs e);
}
