/*
 * Holds a menu entry's name, title, icon name and opaque tag, and raises OnClick when Click is
 * called. The properties are plain stores that raise no change notification. Calling Click with no
 * subscribers does nothing, and the source argument is passed on unchanged.
 */
namespace RSObjectModel
{
	/// <summary>
	/// Summary description for MenuItem.
	/// </summary>
	public class MenuItem : ItemBase 
	{
		public event MenuItemClickHandler OnClick;

		private string _Name;
		private string _IconName;
		private object _Tag;
		private string _Title;

		public string Title
		{
			get
			{
				return _Title;
			}
			set
			{
				_Title=value;
			}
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



		public MenuItem(string name, string title, string iconName, object tag, object parent) : base (parent)
		{
			_Name=name;
			_Title=title;
			_IconName=iconName;
			_Tag=tag;
			_Title=title;
		}

		public void Click(object source)
		{
			if(OnClick!=null)
				OnClick(this, source);
		}
	}
}
