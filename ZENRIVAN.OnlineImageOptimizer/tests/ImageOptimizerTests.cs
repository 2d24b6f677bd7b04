/*
 * Checks that ImageOptimizer scales images to fit its maximum without enlarging them and applies
 * fade, frame and shadow effects. It also covers writing JPEG from a file or an upload and
 * rejecting missing or non-image files and out-of-range settings. ImageRoundFader is checked on
 * its own. Drawn images are one solid colour, so a pixel keeps (40,80,120) exactly where no effect
 * reached and differs where one acted.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Web;
using Xunit;
using ZENRIVAN.OnlineImageOptimizer;

public class ImageOptimizerTests
{
    private static Bitmap Drawn(int width, int height)
    {
        Bitmap b = new Bitmap(width, height);
        using (Graphics g = Graphics.FromImage(b)) g.Clear(Color.FromArgb(40, 80, 120));
        return b;
    }

    /// <summary>
    /// A unique name in the temp folder, so tests never share files.
    /// </summary>
    private static string TempFile(string ext) => Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ext);

    /// <summary>
    /// The default maximum works out as 800x800. 1600x1200 scales by 0.5 to 800x600, and 1000x2000
    /// by 0.4 to 400x800. 300x200 already fits and stays as it is.
    /// </summary>
    [Theory]
    [InlineData(1600, 1200, 800, 600)]
    [InlineData(1000, 2000, 400, 800)]
    [InlineData(300, 200, 300, 200)]
    public void OptimizeFitsWithinTheMaximumAndNeverEnlarges(int w, int h, int ew, int eh)
    {
        Image result = new ImageOptimizer().Optimize(Drawn(w, h));
        Assert.Equal(new Size(ew, eh), result.Size);
    }

    [Fact]
    public void FadeAroundBlendsTheEdgesTowardTheFadeColour()
    {
        // A white fade over 10 percent of the width whitens the left edge pixel (0,50) but leaves
        // the centre (100,50) unchanged.
        ImageOptimizer optimizer = new ImageOptimizer(800, 800, 50, Color.White, 10);
        Bitmap result = (Bitmap)optimizer.Optimize(Drawn(200, 100));
        Assert.Equal(Color.White.ToArgb(), result.GetPixel(0, 50).ToArgb());
        Assert.Equal(Color.FromArgb(40, 80, 120).ToArgb(), result.GetPixel(100, 50).ToArgb());
    }

    [Fact]
    public void PutInFrameAndShadowSurroundTheImage()
    {
        ImageOptimizer optimizer = new ImageOptimizer { SpecialEffect = ImageOptimizer.eSpecialEffect.PutInFrame, FrameType = ImageOptimizer.FType.Frame2 };
        Bitmap framed = (Bitmap)optimizer.Optimize(Drawn(140, 70));
        // A frame or shadow makes the result larger than 140x70, while the centre keeps the source
        // colour.
        Assert.True(framed.Width > 140 && framed.Height > 70);
        Assert.Equal(Color.FromArgb(40, 80, 120).ToArgb(), framed.GetPixel(framed.Width / 2, framed.Height / 2).ToArgb());
        optimizer.SpecialEffect = ImageOptimizer.eSpecialEffect.Shadow;
        Assert.True(optimizer.Optimize(Drawn(140, 70)).Width > 140);
        optimizer.SpecialEffect = ImageOptimizer.eSpecialEffect.PutInFrame;
        // With FrameType None, PutInFrame leaves the size unchanged.
        optimizer.FrameType = ImageOptimizer.FType.None;
        Assert.Equal(new Size(140, 70), optimizer.Optimize(Drawn(140, 70)).Size);
    }

    [Fact]
    public void OptimizeFileWritesJpegAndOptimizePathReplacesTheFile()
    {
        string source = TempFile(".png"), target = TempFile(".jpg");
        Drawn(1000, 500).Save(source, ImageFormat.Png);
        ImageOptimizer optimizer = new ImageOptimizer(400, 400, 80);
        // 1000x500 under a 400x400 limit is written as a 400x200 JPEG.
        optimizer.Optimize(source, target);
        using (Image written = Image.FromFile(target))
        {
            Assert.Equal(ImageFormat.Jpeg.Guid, written.RawFormat.Guid);
            Assert.Equal(new Size(400, 200), written.Size);
        }
        optimizer.MaxWidth = 100;
        // The one-argument overload overwrites the source. With MaxWidth 100, 1000x500 becomes
        // 100x50.
        optimizer.Optimize(source);
        using (Image replaced = Image.FromFile(source)) Assert.Equal(new Size(100, 50), replaced.Size);
    }

    [Fact]
    public void OptimizeFileReportsAMissingFileAndANonImage()
    {
        string missing = TempFile(".jpg"), text = TempFile(".jpg");
        File.WriteAllText(text, "not an image");
        ImageOptimizer optimizer = new ImageOptimizer();
        // The messages include the full path and differ for a missing file and for a non-image.
        Assert.Equal("File " + missing + " doesn't exist, optimization failed.", Assert.Throws<Exception>(() => optimizer.Optimize(missing)).Message);
        Assert.Equal("File " + text + " is not a valid image file, optimization failed.", Assert.Throws<Exception>(() => optimizer.Optimize(text)).Message);
    }

    private static HttpPostedFile Posted(byte[] data)
    {
        // HttpPostedFile has no public constructor; Mono's internal one takes (name, type, stream, offset, length).
        ConstructorInfo ctor = typeof(HttpPostedFile).GetConstructors(BindingFlags.NonPublic | BindingFlags.Instance).First(c => c.GetParameters().Length == 5);
        return (HttpPostedFile)ctor.Invoke(new object[] { "upload.png", "image/png", new MemoryStream(data), 0L, (long)data.Length });
    }

    [Fact]
    public void OptimizePostedFileReturnsJpegBytesOrNothingForAnEmptyUpload()
    {
        MemoryStream png = new MemoryStream();
        Drawn(1000, 500).Save(png, ImageFormat.Png);
        ImageOptimizer optimizer = new ImageOptimizer(200, 200, 60);
        // 1000x500 under 200x200 comes back as 200x100 JPEG bytes.
        byte[] jpeg = optimizer.Optimize(Posted(png.ToArray()));
        using (Image result = Image.FromStream(new MemoryStream(jpeg)))
        {
            Assert.Equal(ImageFormat.Jpeg.Guid, result.RawFormat.Guid);
            Assert.Equal(new Size(200, 100), result.Size);
        }
        // An empty upload gives an empty array, not an exception.
        Assert.Empty(optimizer.Optimize(Posted(new byte[0])));
        string saved = TempFile(".jpg");
        optimizer.Optimize(Posted(png.ToArray()), saved);
        using (Image result = Image.FromFile(saved)) Assert.Equal(new Size(200, 100), result.Size);
    }

    [Fact]
    public void RoundFaderFadesTheBorderAndChecksItsPercent()
    {
        ImageRoundFader fader = new ImageRoundFader(Drawn(100, 100));
        // The default fade turns the border pixel (0,50) white and keeps the centre.
        fader.FadeAround();
        Assert.Equal(Color.White.ToArgb(), fader.Picture.GetPixel(0, 50).ToArgb());
        Assert.Equal(Color.FromArgb(40, 80, 120).ToArgb(), fader.Picture.GetPixel(50, 50).ToArgb());
        // The top-left diagonal is faded once, like its neighbour in the same column.
        Assert.Equal(fader.Picture.GetPixel(2, 3).ToArgb(), fader.Picture.GetPixel(2, 2).ToArgb());
        // The call with 0 and 10 is rejected with ApplicationException.
        Assert.Throws<ApplicationException>(() => fader.FadeAroundTo(Color.Black, 0, 10));
    }

    [Fact]
    public void QualityAndFadeWidthAreRangeChecked()
    {
        ImageOptimizer optimizer = new ImageOptimizer();
        // Quality 9 and 101 are rejected and 100 is accepted. Fade width -1 and 101 are rejected
        // and 0 is accepted.
        Assert.Throws<Exception>(() => optimizer.ImgQuality = 9);
        Assert.Throws<Exception>(() => optimizer.ImgQuality = 101);
        optimizer.ImgQuality = 100;
        Assert.Throws<Exception>(() => optimizer.FadeWidthPercent = -1);
        Assert.Throws<Exception>(() => optimizer.FadeWidthPercent = 101);
        optimizer.FadeWidthPercent = 0;
    }
}
