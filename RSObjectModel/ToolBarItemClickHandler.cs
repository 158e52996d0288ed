/*
 * Shared by items, item lists, toolbars and toolbar collections to relay one click upward.
 */
namespace RSObjectModel
{
	public delegate void ToolBarItemClickHandler (ToolBarItem item, object source);
}
