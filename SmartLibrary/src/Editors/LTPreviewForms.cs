/*
 * Builds two preview windows for a theme that is not yet saved. The caller sets the public Theme
 * field and shows the form; OnLoad then draws with LTRenderEngine and adds child controls. The
 * button preview puts the five state faces of a sample button side by side. The notification
 * preview paints the box background at the theme's size, then places the close and menu images and
 * a sample text over it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using SmartLibrary.Objects;

namespace SmartLibrary.Editors
{
	/// <summary>
	/// Shows the five state faces of an unsaved button theme on a sample button.
	/// </summary>
	internal class LTPreviewButton : Form
	{
		/// <summary>
		/// Must be set before the form loads, since OnLoad reads it at once.
		/// </summary>
		public LTThemeButton Theme;

		protected override void OnLoad(EventArgs ioEvent)
		{
			Text = "Preview - " + Theme.Name;
			FormBorderStyle = FormBorderStyle.FixedToolWindow;
			Button lSample = new Button();
			lSample.Text = "Button";
			// A zero minimum (no limit) falls back to the floor, so Minimum_Width 0 gives a
			// 90-pixel sample.
			lSample.Size = new Size(Math.Max(Theme.Minimum_Width, 90), Math.Max(Theme.Minimum_Height, 28));
			// Empty colours make every face use its state's Text_Color, with no text offset and
			// horizontal text.
			Bitmap[] lFaces = LTRenderEngine.DrawButton(Theme, lSample, Color.Empty, Color.Empty, Color.Empty, Color.Empty, Color.Empty, Point.Empty, false);
			string[] lStates = { "Normal", "Hover", "Selected", "Clicked", "Disabled" };
			for (int i = 0; i < lFaces.Length; i++)
			{
				Label lName = new Label();
				lName.Text = lStates[i];
				// Faces sit 8 pixels apart: with a 90-wide sample the fifth starts at 8 + 4 × 98 =
				// 400.
				lName.SetBounds(8 + i * (lSample.Width + 8), 8, lSample.Width, 16);
				PictureBox lFace = new PictureBox();
				lFace.Image = lFaces[i];
				lFace.SetBounds(8 + i * (lSample.Width + 8), 28, lSample.Width, lSample.Height);
				Controls.Add(lName);
				Controls.Add(lFace);
			}
			// Same spacing, so 8 + 5 × 98 = 498 wide for a 90 sample; the height adds the 28-pixel
			// top band and an 8-pixel bottom margin.
			ClientSize = new Size(8 + 5 * (lSample.Width + 8), lSample.Height + 36);
			base.OnLoad(ioEvent);
		}
	}

	/// <summary>
	/// Shows an unsaved notification box theme as the box would look, with its buttons.
	/// </summary>
	internal class LTPreviewNotificationBox : Form
	{
		public LTThemeNotificationBox Theme;

		protected override void OnLoad(EventArgs ioEvent)
		{
			Text = "Preview - " + Theme.Name;
			FormBorderStyle = FormBorderStyle.FixedToolWindow;
			Image lBox = LTRenderEngine.DrawNotificationBox(Theme, null, null, null);
			// The client area matches the drawn image, which is 330 × 74 when the theme sets no
			// size.
			ClientSize = lBox.Size;
			BackgroundImage = lBox;
			AddButton(Theme.Close_Button_Normal, Theme.Close_Button_Location, Theme.Close_Button_Visible);
			AddButton(Theme.Menu_Button_Normal, Theme.Menu_Button_Location, Theme.Menu_Button_Visible);
			Label lText = new Label();
			lText.BackColor = Color.Transparent;
			lText.Text = "Notification text";
			lText.TextAlign = ContentAlignment.MiddleCenter;
			// An empty theme area falls back to a fixed rectangle inside the default box.
			lText.Bounds = Theme.Text_Label_Display_Area.IsEmpty ? new Rectangle(48, 12, 244, 56) : Theme.Text_Label_Display_Area;
			Controls.Add(lText);
			base.OnLoad(ioEvent);
		}

		private void AddButton(Image ioImage, Point ioLocation, bool ioVisible)
		{
			// A button with no image, or one the theme hides, gets no control.
			if (ioImage == null || !ioVisible)
				return;
			PictureBox lButton = new PictureBox();
			lButton.Image = ioImage;
			lButton.Location = ioLocation;
			lButton.Size = ioImage.Size;
			lButton.BackColor = Color.Transparent;
			Controls.Add(lButton);
		}
	}
}
