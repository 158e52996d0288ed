using System;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for StringArgs.
	/// </summary>
	public class StringArgs : EventArgs
	{
		/// <summary>
		/// A public field, and it may be null.
		/// </summary>
		public string Data;

		public StringArgs(string data)
		{
			Data=data;
		}
	}
}
