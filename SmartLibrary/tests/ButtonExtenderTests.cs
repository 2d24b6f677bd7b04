/*
 * Checks that LTButtonExtender repaints a button from a named theme in the shared store, by state,
 * by text settings and by size limits. Each test first writes its themes with Ui.Project, which
 * replaces the shared store for the whole process. It then puts the button on a shown form with
 * Themed and reads the drawn face back through Ui.Face. State checks sample a single pixel with
 * At, while text checks measure the box of a fore colour with Ink. Every test closes its form at
 * the end, so no window is left for later tests.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using SmartLibrary;
using SmartLibrary.Objects;
using Xunit;

public class ButtonExtenderTests
{
    /// <summary>
    /// Five distinct colours, so one pixel of the face tells which theme state the button is drawn
    /// in.
    /// </summary>
    private static readonly Color Normal = Color.FromArgb(10, 20, 30), Hover = Color.FromArgb(40, 50, 60), Selected = Color.FromArgb(70, 80, 90),
        Clicked = Color.FromArgb(100, 110, 120), Disabled = Color.FromArgb(130, 140, 150);

    /// <summary>
    /// Gives every state its own colour in its first three colour arguments and white in the
    /// fourth, so a sampled face pixel names the state.
    /// </summary>
    private static LTThemeButton Theme(string name)
    {
        LTThemeButton theme = new LTThemeButton { Name = name };
        theme.Normal = new LTButtonState(Normal, Normal, Normal, Color.White);
        theme.Hover = new LTButtonState(Hover, Hover, Hover, Color.White);
        theme.Selected = new LTButtonState(Selected, Selected, Selected, Color.White);
        theme.Clicked = new LTButtonState(Clicked, Clicked, Clicked, Color.White);
        theme.Disabled = new LTButtonState(Disabled, Disabled, Disabled, Color.White);
        return theme;
    }

    /// <summary>
    /// A second button on the form takes focus, so the themed button starts unfocused and shows
    /// Normal rather than Selected. The theme is attached last, after the form is shown.
    /// </summary>
    private static Button Themed(LTButtonExtender extender, string theme, Size size)
    {
        Form form = new Form();
        Button button = new Button { Text = "Go", Size = size };
        Button other = new Button { Top = 100 };
        form.Controls.Add(button);
        form.Controls.Add(other);
        form.Show();
        other.Focus();
        extender.SetThemeName(button, theme);
        return button;
    }

    /// <summary>
    /// Pixel (2,2) sits just inside the face's top-left corner, where the state colour is read
    /// rather than the text.
    /// </summary>
    private static int At(Button button) => Ui.Face(button).GetPixel(2, 2).ToArgb();

    [Fact]
    public void ThemedButtonShowsEachStateOfTheTheme()
    {
        Ui.Project(Theme("States"));
        Button button = Themed(new LTButtonExtender(), "States", new Size(80, 30));
        Assert.Equal(Normal.ToArgb(), At(button));
        // The protected mouse handlers are called through reflection, so the states change without
        // moving the real pointer.
        Ui.Call(button, "OnMouseEnter", EventArgs.Empty);
        Assert.Equal(Hover.ToArgb(), At(button));
        Ui.Call(button, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
        Assert.Equal(Clicked.ToArgb(), At(button));
        // After the mouse is released and leaves, focus alone must bring the Selected colour.
        Ui.Call(button, "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
        Ui.Call(button, "OnMouseLeave", EventArgs.Empty);
        button.Focus();
        Assert.Equal(Selected.ToArgb(), At(button));
        button.Enabled = false;
        Assert.Equal(Disabled.ToArgb(), At(button));
        button.FindForm().Close();
    }

    /// <summary>
    /// Bounding box of every pixel drawn exactly in the colour, with right and bottom exclusive:
    /// ink on x 10 to 20 gives a width of 11. With no such pixel, Min runs over an empty sequence
    /// and throws InvalidOperationException.
    /// </summary>
    private static Rectangle Ink(Bitmap face, Color color)
    {
        var points = from x in Enumerable.Range(0, face.Width) from y in Enumerable.Range(0, face.Height)
                     where face.GetPixel(x, y).ToArgb() == color.ToArgb() select new Point(x, y);
        int left = points.Min(p => p.X), top = points.Min(p => p.Y);
        return Rectangle.FromLTRB(left, top, points.Max(p => p.X) + 1, points.Max(p => p.Y) + 1);
    }

    [Fact]
    public void ForeColoursTextOffsetAndVerticalTextChangeTheFace()
    {
        Ui.Project(Theme("Text"));
        LTButtonExtender extender = new LTButtonExtender();
        Button button = Themed(extender, "Text", new Size(80, 80));
        // Four wide letters in bold make horizontal text wider than it is tall, which the vertical
        // case must reverse.
        button.Text = "WWWW";
        extender.SetNormalForeColor(button, Color.Red);
        button.Font = new Font(FontFamily.GenericSansSerif, 10f, FontStyle.Bold);
        Rectangle plain = Ink(Ui.Face(button), Color.Red);
        Assert.True(plain.Width > plain.Height);
        // An offset of (10,5) must move the ink by exactly 10 right and 5 down.
        extender.SetTextOffset(button, new Point(10, 5));
        Rectangle moved = Ink(Ui.Face(button), Color.Red);
        Assert.Equal(plain.X + 10, moved.X);
        Assert.Equal(plain.Y + 5, moved.Y);
        extender.SetTextOffset(button, Point.Empty);
        extender.SetTextVertical(button, true);
        Rectangle vertical = Ink(Ui.Face(button), Color.Red);
        Assert.True(vertical.Height > vertical.Width);
        // With the red fore colour cleared, no red pixel is left, so Ink throws.
        extender.SetNormalForeColor(button, Color.Empty);
        Assert.Throws<InvalidOperationException>(() => Ink(Ui.Face(button), Color.Red));
        button.FindForm().Close();
    }

    [Fact]
    public void ThemeSizeLimitsHoldTheButtonSize()
    {
        LTThemeButton theme = Theme("Limits");
        // The button starts at 30x10 and is raised to 60x20. Later, 200x90 is cut to 100x40.
        theme.Minimum_Width = 60; theme.Maximum_Width = 100; theme.Minimum_Height = 20; theme.Maximum_Height = 40;
        Ui.Project(theme);
        Button button = Themed(new LTButtonExtender(), "Limits", new Size(30, 10));
        Assert.Equal(new Size(60, 20), button.Size);
        button.Size = new Size(200, 90);
        Assert.Equal(new Size(100, 40), button.Size);
        button.FindForm().Close();
    }

    [Fact]
    public void AnUnknownThemeOrNoThemeLeavesTheNormalLook()
    {
        Ui.Project(Theme("Known"));
        LTButtonExtender extender = new LTButtonExtender();
        // An unknown theme name is still stored and returned, but the face does not take the
        // Normal colour of any theme.
        Button button = Themed(extender, "Unknown", new Size(80, 30));
        Assert.Equal("Unknown", extender.GetThemeName(button));
        Assert.NotEqual(Normal.ToArgb(), At(button));
        extender.SetThemeName(button, "Known");
        Assert.Equal(Normal.ToArgb(), At(button));
        // A null name clears the setting, and the face again leaves the theme colours.
        extender.SetThemeName(button, null);
        Assert.Null(extender.GetThemeName(button));
        Assert.NotEqual(Normal.ToArgb(), At(button));
        button.FindForm().Close();
    }

    [Fact]
    public void InitialisationDefersDrawingAndRegenerateTakesEditedThemes()
    {
        LTThemeButton theme = Theme("Edited");
        theme.Minimum_Width = 100;
        Ui.Project(theme);
        LTButtonExtender extender = new LTButtonExtender();
        // Between BeginInit and EndInit the theme name is set. The checks after EndInit show the
        // face and size applied by then.
        extender.BeginInit();
        Button button = Themed(extender, "Edited", new Size(80, 30));
        extender.EndInit();
        Assert.Equal(Normal.ToArgb(), At(button));
        // The theme's size limits hold from the end of the initialisation on.
        Assert.Equal(100, button.Width);
        // The edited theme is written to a fresh project, which reloads the shared store.
        // Regenerate then redraws the button from it, so Lime replaces the old Normal colour.
        theme.Normal = new LTButtonState(Color.Lime, Color.Lime, Color.Lime, Color.Black);
        Ui.Project(theme);
        extender.Regenerate();
        Assert.Equal(Color.Lime.ToArgb(), At(button));
        button.FindForm().Close();
    }
}
