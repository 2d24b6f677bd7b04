/*
 * Declares the serializable delegate type that SmartLibrary events use, with an LTEvent argument.
 */
using System;
using System.Windows.Forms;

namespace SmartLibrary.Common
{
	[Serializable]
	public delegate void LTEventHandler(object ioSender, LTEvent ioEvent);
}
