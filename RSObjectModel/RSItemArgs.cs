/*
 * Event payload carrying an item's name, type, id and an integer descriptor as public mutable
 * fields. The constructor takes name first, then type, then id.
 */
using System;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for RSItemArgs.
	/// </summary>
	public class RSItemArgs : EventArgs
	{
		public string ItemType;
		public string ItemId;
		public string ItemName;
		public int Descriptor;

		public RSItemArgs (string itemName, string itemType, string itemId, Int32 descriptor) 
		{
			ItemType=itemType;
			ItemId=itemId;
			ItemName=itemName;
			Descriptor=descriptor;
		}

	}
}
