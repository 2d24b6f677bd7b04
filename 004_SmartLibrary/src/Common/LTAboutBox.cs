using System.Windows.Forms;

namespace SmartLibrary.Common
{
	public partial class LTAboutBox
	{
		/// <summary>
		/// The offset is the negative click position, so the window keeps its place under the pointer
		/// while LabelCaption_MouseMove drags it.
		/// </summary>
		private void LabelCaption_MouseDown(object sender, MouseEventArgs e)
		{
			ixMmouseOffset = new System.Drawing.Point(-e.X, -e.Y);
		}
	}
}
