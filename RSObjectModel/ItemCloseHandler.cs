/*
 * Close callback; TabCollection uses it to drop a closing tab.
 */
using System;

namespace RSObjectModel
{
	public delegate void ItemCloseHandler (ItemBase item, EventArgs e);
}
