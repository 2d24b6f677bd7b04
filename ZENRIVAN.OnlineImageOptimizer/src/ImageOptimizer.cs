/*
 * Shrinks an image to fit a maximum width and height, keeping its aspect ratio, optionally applies
 * one effect, and encodes the result at a quality setting. Optimize(Image) does the resizing and
 * the effect. The other overloads load from a file path or an upload, call it, then save the
 * result or return encoded bytes. Framing and shadow load a frame bitmap and its border sizes from
 * an embedded resource set and pass them to ImageInFramer. Fading passes the image to
 * ImageRoundFader. Bitmaps created along the way are disposed once replaced, while the image given
 * to Optimize(Image) stays its caller's.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Resources;
using System.Reflection;
using System.Web;
using System.Web.SessionState;
using System.IO;

namespace ZENRIVAN.OnlineImageOptimizer
{
    /// <summary>
    /// Gives the component the PictureBox icon in the designer toolbox.
    /// </summary>
    [ToolboxBitmap(typeof(System.Windows.Forms.PictureBox))]
    public class ImageOptimizer:System.ComponentModel.Component
    {
        /// <summary>
        /// Defaults kept by the parameterless constructor: an 800x800 bounding box and quality 50.
        /// </summary>
        private int _MaxWidth = 800;
        private int _MaxHeight = 800;
        private int _ImgQuality = 50;

        [
        Category("Appearance"),
        Bindable(true),
        Description("Maximum width of optimized image. Image will be resized so that its width doesn't exceed this value.")
        ]
        public int MaxWidth
        {
            get
            {
                return _MaxWidth;
            }
            set
            {
                _MaxWidth = value;
            }
        }
        [
        Category("Appearance"),
        Bindable(true),
        Description("Maximum height of optimized image. Image will be resized so that its height doesn't exceed this value.")
        ]
        public int MaxHeight
        {
            get
            {
                return _MaxHeight;
            }
            set
            {
                _MaxHeight = value;
            }
        }
        [
        Category("Appearance"),
        Bindable(true),
        Description("Maximum quality of optimized image, it can be between 10 and 100")
        ]
        public int ImgQuality
        {
            get
            {
                return (_ImgQuality);
            }
            set
            {
                if (value < 10 || value > 100)
                {
                    throw new Exception("Image quality should be between 10 and 100");
                }
                _ImgQuality = value;
            }
        }

        private System.Drawing.Color _FadeAround_Color = System.Drawing.Color.White;

        [
        Category("Appearance"),
        Bindable(true),
        Description("the fade color of the final optimized image")
        ]
        public System.Drawing.Color FadeAround_Color
        {
            get
            {
                return _FadeAround_Color;
            }
            set
            {
                _FadeAround_Color = value;
            }
        }


        /// <summary>
        /// The enum name, such as Frame1, is the key prefix for the frame's image, width and height
        /// in the resource set. None turns framing off.
        /// </summary>
        private FType _FrameType = ImageOptimizer.FType.Frame1;

        [
        Category("Appearance"),
        DefaultValue(FType.Frame1),
        Bindable(true),
        Description("Frame Dype description.")
        ]
        public FType FrameType
        {
            get
            {
                return _FrameType;
            }
            set
            {
                this._FrameType = value;
            }
        }



        /// <summary>
        /// Holds one value, so Optimize applies at most one effect per call.
        /// </summary>
        private eSpecialEffect _SpecialEffect = eSpecialEffect.None;

        [
        Category("Appearance"),
        Bindable(true),
        Description("Special effect description.")
        ]
        public eSpecialEffect SpecialEffect
        {
            get
            {
                return _SpecialEffect;
            }
            set
            {
                _SpecialEffect = value;
            }
        }

        public enum FType { None, Frame1, Frame2, Frame3 }

        public enum eSpecialEffect
        {
            None,
            FadeAround,
            PutInFrame,
            Shadow
        }



        private int _FadeWidthPercent= 5;

        [
        Category("Appearance"),
        Bindable(true),
        Description("the percentage that the optimized image will be faded around between 0-100.")
        ]
        public int FadeWidthPercent
        {
            get
            {
                return _FadeWidthPercent;
            }
            set
            {
                if (value > 100 || value < 0)
                {
                    throw new Exception("Fade width percent should be between 0 and 100");
                }
                _FadeWidthPercent = value;
            }
        }
        

         public ImageOptimizer(int maxwidth, int maxheight, int imgquality)
        {
            this._MaxHeight = maxheight;
            this._MaxWidth = maxwidth;
            this._ImgQuality = imgquality;
            this.SpecialEffect = eSpecialEffect.None;
        }
        public ImageOptimizer(int maxwidth, int maxheight, int imgquality, Color fadecolor, int fadewidthpercent)
        {
            this._MaxHeight = maxheight;
            this._MaxWidth = maxwidth;
            this._ImgQuality = imgquality;
            // Choosing this constructor turns on the fade effect with the given colour and
            // percentage.
            this.SpecialEffect = eSpecialEffect.FadeAround;
            this._FadeAround_Color = fadecolor;
            this._FadeWidthPercent = fadewidthpercent;
        }
        public ImageOptimizer()
        {
        }
        /// <summary>
        /// Fits the image inside the MaxWidth x MaxHeight box. Smaller images keep their size,
        /// since each check only shrinks.
        /// </summary>
        public Image Optimize(Image sourceImage)
        {
            int newWidth = sourceImage.Width;
            int newHeight = sourceImage.Height;
            if (newWidth > this.MaxWidth)
            {
                // Multiplying before dividing keeps integer precision. Example: 1600x1200 in an
                // 800x800 box gives height 1200*800/1600=600 and width 800, and the height check
                // then passes. A 600x1000 image skips this step, and the next step gives width
                // 600*800/1000=480 and height 800.
                newHeight = newHeight * this.MaxWidth / newWidth;
                newWidth = this.MaxWidth;
            }
            if (newHeight > this.MaxHeight)
            {
                newWidth = newWidth * this.MaxHeight / newHeight;
                newHeight = this.MaxHeight;
            }

            // Draws a scaled copy, so sourceImage is left untouched.
            Image img = new Bitmap(sourceImage, newWidth, newHeight);
            // Remembered so the dispose check below can tell whether an effect replaced it.
            Image resized = img;
            if (this.SpecialEffect == eSpecialEffect.FadeAround)
            {
                img = FadeAroundImage(img, this._FadeAround_Color, this._FadeWidthPercent);
            }

            // Framing needs both a frame type other than None and the PutInFrame effect.
            if (this._FrameType != FType.None & this.SpecialEffect == eSpecialEffect.PutInFrame)
            {
                img = putInFrame(img);
            }
            if (this.SpecialEffect == eSpecialEffect.Shadow)
            {
                img = Shadow(img);
            }
            // An effect works on a copy, so the resized bitmap it replaced is released.
            if (img != resized)
            {
                resized.Dispose();
            }
            return img;
        }

        /// <summary>
        /// Loads the frame named by FrameType, with its side and top border thicknesses, and
        /// returns a new framed bitmap. The source is not disposed here.
        /// </summary>
        private Image putInFrame(Image source)
        {
            Image frame;
            Image img2Return;

            string frameName = _FrameType.ToString();

            // Base name of the embedded resource set, looked up in this assembly.
            System.Resources.ResourceManager frameResources = new System.Resources.ResourceManager("OnlineImageOptimizer.FrameImages", typeof(ImageInFramer).Assembly);

            string frameHeightKeyName = frameName + ".Height";
            string frameWidthKeyName = frameName + ".Width";

            // GetObject returns null for a missing key, so a frame absent from the resources
            // throws here. The values go through ToString and Parse, so they may be stored as
            // strings or as numbers.
            string frameHeight = frameResources.GetObject(frameHeightKeyName).ToString();
            string frameWidth = frameResources.GetObject(frameWidthKeyName).ToString();

            frame = (Image)frameResources.GetObject(frameName + ".Image");

            // The casts rely on Optimize passing Bitmaps, which both new Bitmap and
            // ImageRoundFader.Picture are.
            ImageInFramer framer =
                  new ImageInFramer((Bitmap)source, (Bitmap)frame,
                  Int16.Parse(frameWidth), Int32.Parse(frameHeight));

            img2Return = framer.putInFrame();
            // The framer works on a copy of the frame.
            frame.Dispose();
            return img2Return;

        }

        /// <summary>
        /// Works like putInFrame but always loads the frame named Shadow, whatever FrameType holds.
        /// </summary>
        private Image Shadow(Image source)
        {
            Image frame;
            Image img2Return;

            string frameName = "Shadow";

            System.Resources.ResourceManager frameResources = new System.Resources.ResourceManager("OnlineImageOptimizer.FrameImages", typeof(ImageInFramer).Assembly);

            string frameHeightKeyName = frameName + ".Height";
            string frameWidthKeyName = frameName + ".Width";

            string frameHeight = frameResources.GetObject(frameHeightKeyName).ToString();
            string frameWidth = frameResources.GetObject(frameWidthKeyName).ToString();

            frame = (Image)frameResources.GetObject(frameName + ".Image");

            ImageInFramer framer =
                  new ImageInFramer((Bitmap)source, (Bitmap)frame,
                  Int16.Parse(frameWidth), Int32.Parse(frameHeight));

            img2Return = framer.putInFrame();
            frame.Dispose();
            return img2Return;

        }

        
        private Image FadeAroundImage(Image source, Color FadeColor, int fadeWidth)
        {
            // The fader works on its own copy of source. Int32.MaxValue as the cap leaves the
            // width set by the percentage alone.
            ImageRoundFader fader = new ImageRoundFader((Bitmap)source);
            fader.FadeAroundTo(FadeColor, fadeWidth, Int32.MaxValue);
            return fader.Picture;

        }

        #region Method Overloadings
        /// <summary>
        /// Loads, optimizes and saves an image file at the set quality. A load failure becomes a
        /// message that tells a missing file from an unreadable one.
        /// </summary>
        public void Optimize(string OriginalImagePath, string OptimizedImagePath)
        {
            Image originalImg;
            try
            {
                originalImg = Image.FromFile(OriginalImagePath);
            }
            catch
            {
                if (!File.Exists(OriginalImagePath))
                {
                    throw new Exception("File " + OriginalImagePath + " doesn't exist, optimization failed.");
                }
                throw new Exception("File " + OriginalImagePath + " is not a valid image file, optimization failed.");
            }
            Image optimizedImg = this.Optimize(originalImg);
            // Image.FromFile keeps the file locked until disposal, so this must come before the
            // save; that matters when both paths are the same.
            originalImg.Dispose();

            EncoderParameters eps = new EncoderParameters(1);
            // Quality is passed as a 64-bit value, the type this encoder parameter takes.
            eps.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, (long)this.ImgQuality);

            ImageCodecInfo[] CodecInfos = ImageCodecInfo.GetImageEncoders();

            try
            {
                // Uses the encoder at index 1 of GetImageEncoders, whatever extension
                // OptimizedImagePath has.
                optimizedImg.Save(OptimizedImagePath, CodecInfos[1], eps);
            }
            catch (Exception e)
            {

                throw new Exception("Could not save optimized image to " + OptimizedImagePath + ", optimization failed.\n" + e.Message);
            }
            finally
            {
                // Runs whether or not the save succeeds.
                optimizedImg.Dispose();
            }
        }
        /// <summary>
        /// Returns the encoded optimized image of an upload. An empty upload gives an empty array
        /// without decoding, and decode errors from FromStream are not caught here.
        /// </summary>
        public byte[] Optimize(HttpPostedFile postedFile)
        {
            if (postedFile.ContentLength == 0)
            {
                return new byte[0];
            }
            Image originalImg = Image.FromStream(postedFile.InputStream);
            Image optimizedImg = this.Optimize(originalImg);
            originalImg.Dispose();

            EncoderParameters eps = new EncoderParameters(1);
            eps.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, (long)this.ImgQuality);

            ImageCodecInfo[] CodecInfos = ImageCodecInfo.GetImageEncoders();

            MemoryStream ms = new MemoryStream();

            // Same encoder and quality as the file overload.
            optimizedImg.Save(ms, CodecInfos[1], eps);

            // ToArray copies the whole buffer regardless of the stream position.
            byte[] b = ms.ToArray();


            optimizedImg.Dispose();
            ms.Close();

            return (b);

        }
        /// <summary>
        /// Overwrites the file in place, which works because the original is disposed before
        /// saving.
        /// </summary>
        public void Optimize(string ImagePath)
        {
            Optimize(ImagePath, ImagePath);
        }
        public void Optimize(HttpPostedFile postedFile, string OptimizedImagePath)
        {
            // The raw upload is written first, then read back, optimized and saved over itself.
            postedFile.SaveAs(OptimizedImagePath);
            Optimize(OptimizedImagePath);
        }
        #endregion Method Overloadings
    }
}
