/*
 * MenuItem raises OnClick with this; MenuItemCollection re-raises it unchanged.
 */
namespace RSObjectModel
{
	public delegate void MenuItemClickHandler (MenuItem item, object source);
}
