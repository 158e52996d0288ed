using System;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for Tab.
	/// </summary>
	public class Tab : ItemBase 
	{
		private string _Name;
		private Document _Document;
		private object _TabPage;
		
		public Document Document
		{
			get
			{
				return _Document;

			}

			set
			{
				if(_Document!=null)
				{
					_Document.OnChange-=new ItemChangeHandler(Document_OnChange);
					_Document.OnShow-=new ItemShowHandler(Document_OnShow);
					_Document.OnQueryClose-=new ItemQueryCloseHandler(_Document_OnQueryClose);
				}
				_Document=value;
				if(_Document!=null)
				{
					_Document.OnChange+=new ItemChangeHandler(Document_OnChange);
					_Document.OnShow+=new ItemShowHandler(Document_OnShow);
					_Document.OnQueryClose+=new ItemQueryCloseHandler(_Document_OnQueryClose);
				}
				// Any document or name assignment marks the tab dirty, even when the value is
				// unchanged.
				IsDirty=true;
			}
		}

		public object TabPage
		{
			get
			{
				return _TabPage;
			}
			set
			{
				_TabPage=value;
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
				IsDirty=true;
			}
		}



		public Tab(string name, Document Document) : base (null)
		{
			_Name=name;
			_Document=Document;
			// The document must be non-null here, because the tab subscribes to its events at
			// once.
			_Document.OnChange+=new ItemChangeHandler(Document_OnChange);
			_Document.OnShow+=new ItemShowHandler(Document_OnShow);
			_Document.OnQueryClose+=new ItemQueryCloseHandler(_Document_OnQueryClose);
		}
		      
		private void Document_OnChange(ItemBase item, StringArgs s)
		{
			// Listen for document items changing on the tabless document
			// The item passed must be of type document and must be the document on the tab
			if(item is Document && item==_Document)
			{
				// Update this tab with the document's properties
				// right now its just the same, but we may decide otherwise in the future
				_Name=_Document.Name;
				// Dirtiness is copied from the document, so a clean save clears the tab's flag.
				IsDirty=_Document.IsDirty;
				NotifyChange(NOTIFICATION_PROPERTY_CHANGE);
			}
		}

		private void Document_OnShow(ItemBase item, System.EventArgs e)
		{
			// Listen for document items showing on the tabless document
			// The item passed must be of type document and must be the document on the tab
			if(item is Document && item==_Document)
			{
				NotifyShow();
			}

		}

		private void _Document_OnQueryClose(ItemBase item, ref DialogResultArgs e)
		{
			// Ensure the document is not dirty before closing it with the tab
			if(IsDirty)
				e.Cancel=true;
			else
				e.Cancel=false;
		}

	}
}
