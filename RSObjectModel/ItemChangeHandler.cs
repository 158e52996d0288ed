/*
 * Tab uses this signature to follow its document's OnChange notifications.
 */
namespace RSObjectModel
{
	public delegate void ItemChangeHandler (ItemBase item, StringArgs s);
}
