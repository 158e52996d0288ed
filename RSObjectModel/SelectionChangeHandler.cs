/*
 * Raised by SelectableCollectionBase; a null item means the selection was cleared.
 */
namespace RSObjectModel
{
	public delegate void SelectionChangeHandler(CollectionBase collection, ItemEventArgs e);
}
