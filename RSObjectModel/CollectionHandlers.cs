/*
 * Delegate signatures for collection add, remove and clear notifications; only add and remove
 * carry the affected item.
 */
using System;

namespace RSObjectModel
{
	public delegate void CollectionAddHandler (CollectionBase collection, ItemEventArgs e);
	public delegate void CollectionRemoveHandler (CollectionBase collection, ItemEventArgs e);
	public delegate void CollectionClearHandler (CollectionBase collection, EventArgs e);
}
