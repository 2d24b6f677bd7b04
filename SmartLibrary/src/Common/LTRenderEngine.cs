using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

using SmartLibrary.Objects;

namespace SmartLibrary
{
	/// <summary>
	/// Draws the images of the themed components: the five state faces of a button and the
	/// background of a notification box.
	/// </summary>
	internal class LTRenderEngine
	{
		/// <summary>
		/// Returns the faces of the button at its size, with its text: 0 normal, 1 hover, 2 focused,
		/// 3 pressed, 4 disabled. A colour left Empty takes the theme's text colour of that state.
		/// </summary>
		public static Bitmap[] DrawButton(LTThemeButton ioTheme, Button ioButton, Color ioNormal, Color ioHover, Color ioSelected,
			Color ioClicked, Color ioDisabled, Point ioTextOffset, bool ioVertical)
		{
			LTButtonState[] lStates = { ioTheme.Normal, ioTheme.Hover, ioTheme.Selected, ioTheme.Clicked, ioTheme.Disabled };
			Color[] lColors = { ioNormal, ioHover, ioSelected, ioClicked, ioDisabled };
			Bitmap[] lImages = new Bitmap[5];
			Rectangle lFace = new Rectangle(0, 0, ioButton.Width, ioButton.Height);

			for (int i = 0; i < 5; i++)
			{
				lImages[i] = new Bitmap(lFace.Width, lFace.Height);
				using (Graphics g = Graphics.FromImage(lImages[i]))
				{
					g.SmoothingMode = ioTheme.SmoothingMode;
					g.TextRenderingHint = ioTheme.TextRenderingHint;
					using (Brush lBack = new LinearGradientBrush(lFace, lStates[i].Top_Color, lStates[i].Bottom_Color, LinearGradientMode.Vertical))
						g.FillRectangle(lBack, lFace);
					using (Pen lBorder = new Pen(lStates[i].Border_Color))
						g.DrawRectangle(lBorder, 0, 0, lFace.Width - 1, lFace.Height - 1);

					Rectangle lText = lFace;
					lText.Offset(ioTextOffset);
					if (ioVertical)
					{
						// Turned a quarter clockwise: the text runs down the face.
						g.TranslateTransform(lText.Right, lText.Top);
						g.RotateTransform(90);
						lText = new Rectangle(0, 0, lText.Height, lText.Width);
					}
					Color lTextColor = (lColors[i] != Color.Empty) ? lColors[i] : lStates[i].Text_Color;
					using (Brush lBrush = new SolidBrush(lTextColor))
						g.DrawString(ioButton.Text, ioButton.Font, lBrush, lText, Format(ioButton.TextAlign));
				}
			}
			return lImages;
		}

		private static StringFormat Format(ContentAlignment ioAlign)
		{
			StringFormat lFormat = new StringFormat();
			int lColumn = (int)Math.Log((double)ioAlign, 2) % 4;
			int lRow = (int)Math.Log((double)ioAlign, 2) / 4;
			lFormat.Alignment = (StringAlignment)lColumn;
			lFormat.LineAlignment = (StringAlignment)lRow;
			lFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
			return lFormat;
		}

		/// <summary>
		/// Returns the notification box background at the theme's size (the box's default size while
		/// the theme has none): the background and the four edges with their wrap modes, then the icons.
		/// </summary>
		public static Image DrawNotificationBox(LTThemeNotificationBox ioTheme, Image ioIcon, Image ioSmallIcon1, Image ioSmallIcon2)
		{
			int lWidth = ioTheme.Width > 0 ? ioTheme.Width : 330;
			int lHeight = ioTheme.Height > 0 ? ioTheme.Height : 74;
			Bitmap lImage = new Bitmap(lWidth, lHeight);
			using (Graphics g = Graphics.FromImage(lImage))
			{
				g.Clear(SystemColors.Info);
				Fill(g, ioTheme.Background, ioTheme.Background_WrapMode, new Rectangle(0, 0, lWidth, lHeight));
				if (ioTheme.Top_Corner != null)
					Fill(g, ioTheme.Top_Corner, ioTheme.Top_Corner_WrapMode, new Rectangle(0, 0, lWidth, ioTheme.Top_Corner.Height));
				if (ioTheme.Bottom_Corner != null)
					Fill(g, ioTheme.Bottom_Corner, ioTheme.Bottom_Corner_WrapMode, new Rectangle(0, lHeight - ioTheme.Bottom_Corner.Height, lWidth, ioTheme.Bottom_Corner.Height));
				if (ioTheme.Left_Corner != null)
					Fill(g, ioTheme.Left_Corner, ioTheme.Left_Corner_WrapMode, new Rectangle(0, 0, ioTheme.Left_Corner.Width, lHeight));
				if (ioTheme.Right_Corner != null)
					Fill(g, ioTheme.Right_Corner, ioTheme.Right_Corner_WrapMode, new Rectangle(lWidth - ioTheme.Right_Corner.Width, 0, ioTheme.Right_Corner.Width, lHeight));
				if (ioIcon != null)
					g.DrawImage(ioIcon, ioTheme.Icon_Location.X, ioTheme.Icon_Location.Y, ioIcon.Width, ioIcon.Height);
				if (ioSmallIcon1 != null)
					g.DrawImage(ioSmallIcon1, ioTheme.SmallIcon1_Location.X, ioTheme.SmallIcon1_Location.Y, ioSmallIcon1.Width, ioSmallIcon1.Height);
				if (ioSmallIcon2 != null)
					g.DrawImage(ioSmallIcon2, ioTheme.SmallIcon2_Location.X, ioTheme.SmallIcon2_Location.Y, ioSmallIcon2.Width, ioSmallIcon2.Height);
			}
			return lImage;
		}

		private static void Fill(Graphics g, Image ioImage, WrapMode ioWrapMode, Rectangle ioArea)
		{
			if (ioImage == null || ioArea.Width <= 0 || ioArea.Height <= 0)
				return;
			if (ioWrapMode == WrapMode.Clamp)
			{
				g.DrawImage(ioImage, ioArea);
				return;
			}
			using (TextureBrush lBrush = new TextureBrush(ioImage, ioWrapMode))
			{
				lBrush.TranslateTransform(ioArea.X, ioArea.Y);
				g.FillRectangle(lBrush, ioArea);
			}
		}
	}
}
