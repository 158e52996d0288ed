/*
 * Toolbar button data: a name, an icon name and an opaque tag that FindByTag matches by reference.
 * Click raises OnClick with the item and the caller's source, and does nothing when there are no
 * subscribers.
 */
namespace RSObjectModel
{
	/// <summary>
	/// Summary description for ToolBarItem.
	/// </summary>
	public class ToolBarItem : ItemBase 
	{
		public event ToolBarItemClickHandler OnClick;

		private string _Name;
		private string _IconName;
		private object _Tag;

		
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

		public string IconName
		{
			get
			{
				return _IconName;
			}
			set
			{
				_IconName=value;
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



		public ToolBarItem(string name, string iconName, object tag, object parent) : base (parent)
		{
			_Name=name;
			_IconName=iconName;
			_Tag=tag;
		}

		public void Click(object source)
		{
			if(OnClick!=null)
				OnClick(this, source);
		}
	}
}
