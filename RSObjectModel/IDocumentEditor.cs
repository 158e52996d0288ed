using System;

namespace RSObjectModel
{
	/// <summary>
	/// Summary description for IDocumentEditor.
	/// </summary>
	public interface IDocumentEditor : IDisposable
	{
		/// <summary>
		/// The data is passed as raw bytes, and the editor decides how to read it.
		/// </summary>
		void SetData (byte[] data);
		byte[] GetData ();
		Tab Tab
		{
			get;
			set;
		}
	}
}
