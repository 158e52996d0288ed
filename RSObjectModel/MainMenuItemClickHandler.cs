/*
 * Click callback receiving the clicked MainMenuItem and the originating source object.
 */
namespace RSObjectModel
{
	public delegate void MainMenuItemClickHandler (MainMenuItem item, object source);
}
