/*
 * Callback signature ending an update, carrying the item and EventArgs.
 */
using System;

namespace RSObjectModel
{
	public delegate void ItemEndUpdateHandler (ItemBase item, EventArgs e);
}
