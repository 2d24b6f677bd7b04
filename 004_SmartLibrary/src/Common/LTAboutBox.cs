using System.Windows.Forms;

namespace SmartLibrary.Common
{
	public partial class LTAboutBox
	{
		/// <summary>
		/// The offset is the form's place less the pointer's screen position, so the form moves with the
		/// pointer, without a jump, while LabelCaption_MouseMove drags it.
		/// </summary>
		private void LabelCaption_MouseDown(object sender, MouseEventArgs e)
		{
			ixMmouseOffset = new System.Drawing.Point(Left - Control.MousePosition.X, Top - Control.MousePosition.Y);
		}
	}
}
