/*
 * Callback signature passing the item and a string payload wrapper.
 */
namespace RSObjectModel
{
	public delegate void ItemBeginUpdateHandler (ItemBase item, StringArgs s);
}
