// Optimizes an image file with each effect and writes the results as JPEG files.
// Usage: ImageOptimizerExample.exe [outputFolder] [image]  (without an image, one is drawn)
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using ZENRIVAN.OnlineImageOptimizer;

class Example
{
    static void Main(string[] args)
    {
        // Without arguments, output goes to an "optimized" folder under the current directory.
        // CreateDirectory does nothing if the folder exists.
        string output = args.Length > 0 ? args[0] : Path.Combine(Directory.GetCurrentDirectory(), "optimized");
        Directory.CreateDirectory(output);
        string source = args.Length > 1 ? Path.GetFullPath(args[1]) : Path.Combine(output, "source.png");
        // With no image given, a 1200x900 gradient with a gold circle is drawn and saved as the
        // source.
        if (args.Length < 2)
        {
            using (Bitmap drawn = new Bitmap(1200, 900))
            using (Graphics g = Graphics.FromImage(drawn))
            using (Brush sky = new LinearGradientBrush(new Rectangle(0, 0, 1200, 900), Color.SteelBlue, Color.Orange, 90f))
            {
                g.FillRectangle(sky, 0, 0, 1200, 900);
                g.FillEllipse(Brushes.Gold, 450, 200, 300, 300);
                drawn.Save(source);
            }
        }
        // Each result must fit 400x400, so the drawn 1200x900 source becomes 400x300 at quality
        // 75. Frame1 is used when the effect frames the picture.
        ImageOptimizer optimizer = new ImageOptimizer(400, 400, 75) { FrameType = ImageOptimizer.FType.Frame1 };
        // The same optimizer is reused and only its effect changes, and each result is named after
        // its effect.
        foreach (ImageOptimizer.eSpecialEffect effect in Enum.GetValues(typeof(ImageOptimizer.eSpecialEffect)))
        {
            optimizer.SpecialEffect = effect;
            string target = Path.Combine(output, effect + ".jpg");
            try
            {
                optimizer.Optimize(source, target);
            }
            catch (Exception e) // a missing file or one that is not an image
            {
                // The first failure ends the program with exit code 1, and later effects are not
                // tried.
                Console.Error.WriteLine(e.Message);
                Environment.Exit(1);
            }
            // The written file is read back to report its real size.
            using (Image written = Image.FromFile(target))
                Console.WriteLine("{0,-11} {1} ({2}x{3})", effect, target, written.Width, written.Height);
        }
    }
}
