using System;

namespace SmartLibrary.Common
{
	/// <summary>
	/// A custom event arguments class that is used for our raising our standard events.
	/// </summary>
	public class LTEvent : EventArgs
	{
		#region Members

		/// <summary>
		/// A event cusom id property.
		/// </summary>
		public int Id	
		{
			set{ ixId = value; }
			get{ return ixId; }
		}
		/// <summary>
		/// The default is 0 when no event sets it.
		/// </summary>
		private int ixId = 0;

		/// <summary>
		/// A event cusom text string property.
		/// </summary>
		public string Text	
		{
			set{ ixText = value; }
			get{ return ixText; }
		}
		/// <summary>
		/// The default is an empty string, never null, unless a caller assigns null.
		/// </summary>
		private string ixText = "";

		/// <summary>
		/// A generic event cusom object property.
		/// </summary>
		public object ObjRef1	
		{
			set{ ixObjRef1 = value; }
			get{ return ixObjRef1; }
		}
		/// <summary>
		/// The collections store a boxed index here for insert, remove and set, and the value
		/// itself for validate.
		/// </summary>
		private object ixObjRef1 = null;

		/// <summary>
		/// A generic event cusom object property.
		/// </summary>
		public object ObjRef2	
		{
			set{ ixObjRef2 = value; }
			get{ return ixObjRef2; }
		}
		/// <summary>
		/// The collections store the inserted, removed or old value here.
		/// </summary>
		private object ixObjRef2 = null;

		/// <summary>
		/// A generic event cusom object property.
		/// </summary>
		public object ObjRef3	
		{
			set{ ixObjRef3 = value; }
			get{ return ixObjRef3; }
		}
		/// <summary>
		/// Only the set events fill this, with the new value. Every other event leaves it null.
		/// </summary>
		private object ixObjRef3 = null;

		#endregion

		#region Constructors

		/// <summary>
		/// Initializes an instance of the LTEvent Class.
		/// </summary>
		public LTEvent()
		{
		}

		#endregion
	}
}
