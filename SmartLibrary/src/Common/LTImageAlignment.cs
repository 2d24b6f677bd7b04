/*
 * Computes where an image of a given size sits inside a display area for one of the nine
 * ContentAlignment values, then shifts that point by an extra offset. SetAlignment stores the
 * alignment, area and size and recomputes; setting Offset also recomputes, so ImagePosition
 * follows the latest inputs. Positions are relative to the area's top-left, because the area's X
 * and Y are never read.
 */
namespace SmartLibrary.Common
{
    using System.Drawing;

    internal class LTImageAlignment
    {
        private ContentAlignment ixImageAlign = ContentAlignment.MiddleCenter;
        private Rectangle ixDisplayArea;
        private Size ixImageSize;
        /// <summary>
        /// Output of CalculateOffset; stays Empty until SetAlignment or the Offset setter runs.
        /// </summary>
        private Point ixImagePosition = Point.Empty;
        private Point ixOffset = Point.Empty;

        public ContentAlignment ImageAlign
        {
            get
            {
                return ixImageAlign;
            }
        }

        public Point ImagePosition
        {
            get
            {
                return ixImagePosition;
            }
        }

        public Point Offset
        {
            get
            {
                return ixOffset;
            }
            set
            {
                ixOffset = value;
                // If this runs before SetAlignment, the default MiddleCenter with an empty area
                // and size yields just the offset.
                CalculateOffset();
            }
        }

        public void SetAlignment(ContentAlignment ioAlignment, Rectangle ioDisplayArea, Size ioImageSize)
        {
            ixImageAlign = ioAlignment;
            ixDisplayArea = ioDisplayArea;
            ixImageSize = ioImageSize;

            CalculateOffset();
        }

        private void CalculateOffset()
        {
            switch (ixImageAlign)
            {
                case ContentAlignment.BottomCenter:
                    // Each half is taken by integer division on its own, so odd sizes round toward
                    // zero: area width 101 and image width 50 give 50 - 25 = 25.
                    ixImagePosition.X = (ixDisplayArea.Width / 2) - (ixImageSize.Width / 2);
                    // Goes negative when the image is taller than the area, placing its top above
                    // the area.
                    ixImagePosition.Y = ixDisplayArea.Height - ixImageSize.Height;
                    break;
                case ContentAlignment.BottomLeft:
                    ixImagePosition.X = 0;
                    ixImagePosition.Y = ixDisplayArea.Height - ixImageSize.Height;
                    break;
                case ContentAlignment.BottomRight:
                    ixImagePosition.X = ixDisplayArea.Width - ixImageSize.Width;
                    ixImagePosition.Y = ixDisplayArea.Height - ixImageSize.Height;
                    break;
                case ContentAlignment.MiddleCenter:
                    ixImagePosition.X = (ixDisplayArea.Width / 2) - (ixImageSize.Width / 2);
                    ixImagePosition.Y = (ixDisplayArea.Height / 2) - (ixImageSize.Height / 2);
                    break;
                case ContentAlignment.MiddleLeft:
                    ixImagePosition.X = 0;
                    ixImagePosition.Y = (ixDisplayArea.Height / 2) - (ixImageSize.Height / 2);
                    break;
                case ContentAlignment.MiddleRight:
                    ixImagePosition.X = ixDisplayArea.Width - ixImageSize.Width;
                    ixImagePosition.Y = (ixDisplayArea.Height / 2) - (ixImageSize.Height / 2);
                    break;
                case ContentAlignment.TopCenter:
                    ixImagePosition.X = (ixDisplayArea.Width / 2) - (ixImageSize.Width / 2);
                    ixImagePosition.Y = 0;
                    break;
                case ContentAlignment.TopLeft:
                    ixImagePosition.X = 0;
                    ixImagePosition.Y = 0;
                    break;
                case ContentAlignment.TopRight:
                    ixImagePosition.X = ixDisplayArea.Width - ixImageSize.Width;
                    ixImagePosition.Y = 0;
                    break;
            }

            // The cases above overwrite both coordinates first, so setting Offset repeatedly
            // replaces the shift instead of adding to it.
            ixImagePosition.Offset(ixOffset.X, ixOffset.Y);
        }
    }
}
