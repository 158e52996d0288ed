/*
 * Named toolbar owning its item list, which is built in the constructor with this toolbar as its
 * parent. Clicks from items in that list are re-raised on the toolbar's OnClick, which
 * ToolBarCollection forwards in turn.
 */
namespace RSObjectModel
{
	/// <summary>
	/// Summary description for ToolBar.
	/// </summary>
	public class ToolBar : ItemBase
	{
		public event ToolBarItemClickHandler OnClick;

		private string _Name;
		private readonly ToolBarItemCollection _Items;
		private object _Tag;

		public ToolBarItemCollection Items
		{
			get
			{
				return _Items;
			}
		}

		public string Name
		{
			get
			{
				return _Name;
			}
			set
			{
				_Name=value;
			}
		}

		public ToolBar(string name, object parent) : base (parent)
		{
			_Name=name;

			// Items is readonly and created here, so each toolbar has its own list parented to
			// itself, and that list is passed to the base ListenCollection.
			_Items = new ToolBarItemCollection(this);
			_Items.OnClick+=new ToolBarItemClickHandler(_Items_OnClick);
			ListenCollection (_Items);
		}

		private void _Items_OnClick(ToolBarItem item, object source)
		{
			if(OnClick!=null)
				OnClick(item,source);
		}

		public object Tag
		{
			get
			{
				return _Tag;
			}
			set
			{
				_Tag=value;
			}
		}
	}
}
