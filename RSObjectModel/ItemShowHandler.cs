/*
 * Tab relays its document's OnShow through this signature via NotifyShow.
 */
using System;

namespace RSObjectModel
{
	public delegate void ItemShowHandler (ItemBase item, EventArgs e);
}
