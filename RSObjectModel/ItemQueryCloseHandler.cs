/*
 * Arguments pass by ref; Tab sets e.Cancel while it is dirty.
 */
namespace RSObjectModel
{
	public delegate void ItemQueryCloseHandler (ItemBase item, ref DialogResultArgs e);
}
