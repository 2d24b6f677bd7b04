/*
 * Fades the edges of a copy of a bitmap toward a colour. Each pixel is blended by a weight that
 * falls quadratically from the outer edge to zero at the fade width. Four passes treat the left,
 * right, top and bottom bands in turn, and each band narrows by one pixel per step inward so the
 * bands meet along the corner diagonals. The loop position lives in the x and y fields, which
 * SetColor reads, so they must be set before each call.
 */
using System;
using System.Drawing;

namespace ZENRIVAN.OnlineImageOptimizer
{
    public class ImageRoundFader
    {
        /// <summary>
        /// Holds the faded result; the bitmap passed to the constructor is never changed.
        /// </summary>
        public Bitmap Picture;
        private int FadeWidth;
        private int ImageWidth;
        private int ImageHeight;
        private enum eSide { Left, Right, Top, Buttom };

        private Color FadeToColor;
        private int x;
        private int y;
        private Color CurrentPixel;

        public ImageRoundFader(Bitmap img)
        {
            Picture = new Bitmap(img);
            ImageHeight = img.Height;
            ImageWidth = img.Width;
        }
        public void FadeAround()
        {
            // Defaults: white, 5 percent, at most 30 pixels.
            FadeAroundTo(Color.White, 5,30);
        }

        public void FadeAroundTo(Color FadeTo_Color, int FadeWidthPercent, int MaxFadeWidth)
        {
            if (FadeWidthPercent < 1 || FadeWidthPercent > 100)
            {
                throw new ApplicationException("FadeWidthPercent for ImageRoundFader should be between 1 and 100");
            }

            //Calculate FadeWidth in pixels based on the percentage and the height or width of the image.
            FadeWidth = System.Math.Min(ImageWidth, ImageHeight);
            // Fade width in pixels is the percentage of the shorter side, rounded by
            // Convert.ToInt32 (halves to even), then capped. Example: 200x100 at 5 percent gives
            // 100*5/100=5 pixels.
            FadeWidth =  System.Math.Min(
                    Convert.ToInt32((double)FadeWidthPercent * FadeWidth / 100d)
                    , MaxFadeWidth);

            FadeToColor = FadeTo_Color;
            //Start fading left Side
            x = 0;
            int upperLimit;
            double Nearity;
            while (x < FadeWidth)
            {
                // Weight 1 at the edge, falling with the square of the depth. With a width of 5,
                // column 2 gets 1-(2/5)^2=0.84, blended over rows 2 to 97 of a 100-row image.
                Nearity = 1 - Math.Pow(
                    (double)x / FadeWidth,2);
                 upperLimit = ImageHeight - x;
                y = x;
                while (y < upperLimit)
                {
                    SetColor(Nearity);
                    y++;
                }
                x++;
            }
            //Fade right side
            x = ImageWidth - FadeWidth;
            while (x < ImageWidth)
            {
                Nearity = 1 - Math.Pow((double)(ImageWidth - x) / FadeWidth, 2);
                upperLimit = (ImageHeight - (ImageWidth - x)+1);
                y = ImageWidth - x;
                while (y < upperLimit)
                {
                    SetColor(Nearity);
                    y++;
                }
                x++;
            }
            //Fade upper side
            y = 0;
            while (y < FadeWidth)
            {
                Nearity = 1 - Math.Pow(
                    (double)y / FadeWidth,2);
                upperLimit = ImageWidth - y;
                // The pixel on the top-left diagonal was faded with the left side already.
                x = y + 1;
                while (x < upperLimit)
                {
                    SetColor(Nearity);
                    x++;
                }
                y++;

            }
            //Fade bottom side
            y = ImageHeight - FadeWidth;
            while (y < ImageHeight)
            {
                Nearity = 1 - Math.Pow((double)(ImageHeight - y) / FadeWidth, 2);
                upperLimit = ImageWidth - (ImageHeight - y);
                x = ImageHeight - y;
                while (x < upperLimit)
                {
                    SetColor(Nearity);
                    x++;
                }
                y++;
            }
        }
        private void SetColor(double Nearity)
        {
            CurrentPixel = Picture.GetPixel(x, y);
            double delta = 0;
            delta = Nearity * (FadeToColor.R - CurrentPixel.R);
            // Moves each channel that fraction of the way toward the target: R of 100 toward 255
            // at weight 0.84 gives 100+130.2, truncated to 230.
            byte NewR = (byte)(CurrentPixel.R + delta);
            delta = Nearity * (FadeToColor.G - CurrentPixel.G);
            byte NewG = (byte)(CurrentPixel.G + delta);
            delta = Nearity * (FadeToColor.B - CurrentPixel.B);
            byte NewB = (byte)(CurrentPixel.B + delta);
            
            // The three-channel FromArgb makes the pixel fully opaque.
            CurrentPixel = Color.FromArgb(NewR, NewG, NewB);
            Picture.SetPixel(x, y, CurrentPixel);

        }
    }
}
