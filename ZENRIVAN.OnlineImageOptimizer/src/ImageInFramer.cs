/*
 * Scales a frame bitmap so that its inner opening (the frame size minus a border on each side)
 * matches a source bitmap's size, then copies the source pixels into the centre of the scaled
 * frame. The constructor copies the frame but keeps a reference to the source. putInFrame must
 * resize before copying, because the centring offsets come from the resized frame's size.
 */
using System;
using System.Drawing;
using System.Resources;

namespace ZENRIVAN.OnlineImageOptimizer
{
    class ImageInFramer
    {
        /// <summary>
        /// Border thickness in pixels of the unscaled frame, on each of the left and right sides.
        /// It must be under half the frame width so the scale divisor stays positive.
        /// </summary>
        private int _FrameWidthBorder;
        private int _FrameHeightBorder;

        /// <summary>
        /// Referenced, not copied, and only read.
        /// </summary>
        private Bitmap _SourceImage;
        private Bitmap _Frame;

        private void Test()
        {
            Type t = Type.GetType("FrameImages.resx");
        }

        public ImageInFramer(Bitmap source, Bitmap frame, int frameWidth, int frameHeight)
        {
            _SourceImage = source;
            _Frame = new Bitmap(frame);
            this._FrameWidthBorder = frameWidth;
            this._FrameHeightBorder = frameHeight;
        }
        public int FrameWidthBorder
        {
            get
            {
                return _FrameWidthBorder;
            }
            set
            {
                this._FrameWidthBorder = value;
            }
        }
        public int FrameHeightBorder
        {
            get
            {
                return _FrameHeightBorder;
            }
            set
            {
                _FrameHeightBorder = value;
            }
        }
        public Bitmap SourceImage
        {
            get
            {
                return this._SourceImage;
            }
            set
            {
                this._SourceImage = value;
            }
        }
        public Bitmap Frame
        {
            get
            {
                return this._Frame;
            }
            // A bitmap assigned here is disposed by the next putInFrame, which replaces it with a
            // scaled copy.
            set
            {
                _Frame = value;
            }
        }

        /// <summary>
        /// Each call rescales the current _Frame, so a second call starts from the frame already
        /// resized by the first, and releases the frame the first returned.
        /// </summary>
        public Image putInFrame()
        {
            // Order matters: MixFrameWith_SourceImage centres on the frame size that resizeFrame
            // leaves.
            resizeFrame();
            MixFrameWith_SourceImage();
            return _Frame;
        }
        private void resizeFrame()
        {
            int SourceImgW = _SourceImage.Width;
            int SourceImgH = _SourceImage.Height;
            int FrameImageW = _Frame.Width;
            int FrameImageH = _Frame.Height;
            int BorderWidth = _FrameWidthBorder;
            int BorderHeight = _FrameHeightBorder;
            int ResizedFrameW, ResizedFrameH;

            // Maps the frame's inner width onto the source width. Example: source 200x150, frame
            // 500x400, borders 50: 200/(500-100)=0.5 and 150/(400-100)=0.5. The frame becomes
            // 250x200 with 25-pixel borders around a 200x150 opening.
            double WidthMultiplierToResize = (double)SourceImgW / (FrameImageW - (2 * BorderWidth));
            double HeightMultiplierToResize = (double)SourceImgH / (FrameImageH - (2 * BorderHeight));

            // Width and height scale independently, so the frame is stretched when the two factors
            // differ.
            ResizedFrameW = (int)(WidthMultiplierToResize * FrameImageW);
            ResizedFrameH = (int)(HeightMultiplierToResize * FrameImageH);

            // The copy being replaced is released.
            Bitmap oldFrame = _Frame;
            _Frame = new Bitmap(_Frame, ResizedFrameW, ResizedFrameH);
            oldFrame.Dispose();

        }

        private void MixFrameWith_SourceImage()
        {
            // Integer halves of the spare space. With a 250x200 frame and a 200x150 source, the
            // copy starts at (25,25).
            int xPosToStart = (_Frame.Width - _SourceImage.Width) / 2;
            int yPosToStart = (_Frame.Height - _SourceImage.Height) / 2;

            for (int x = 0; x < _SourceImage.Width; x++)
            {
                for (int y = 0; y < _SourceImage.Height; y++)
                {
                    Color SourceColor = _SourceImage.GetPixel(x, y);
                    // Source pixels replace frame pixels outright, alpha included.
                    _Frame.SetPixel(xPosToStart + x, yPosToStart + y, SourceColor);
                }
            }
        }

    }//END CLASS
}
