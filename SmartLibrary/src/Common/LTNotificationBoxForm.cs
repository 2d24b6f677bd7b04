using System;
using System.Windows.Forms;

namespace SmartLibrary.Common
{
	internal partial class LTNotificationBoxForm
	{
		/// <summary>
		/// Remembers where the box was grabbed (on the form or on its text), as the offset from the
		/// pointer to the box's corner that MouseMove adds back while dragging.
		/// </summary>
		private void LTNotificationBoxForm_MouseDown(object ioSender, MouseEventArgs ioEvent)
		{
			ixMouseOffset = new System.Drawing.Point(Left - Control.MousePosition.X, Top - Control.MousePosition.Y);
		}

		/// <summary>
		/// Loading scales the form from the designer's base font size to the system font; a themed box
		/// keeps the theme's size and places, which its background image is drawn for.
		/// </summary>
		protected override void OnLoad(EventArgs ioEvent)
		{
			base.OnLoad(ioEvent);
			Theme = ixTheme;
		}
	}
}
