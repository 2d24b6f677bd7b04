/*
 * Shows LTNotificationBox and checks the form it opens: size, position, background, automatic
 * close, fade, link click and dragging. The form only appears once messages are processed, so each
 * test pumps until Shown finds it. The themes come from Ui.Project, and the last two tests load an
 * empty store so the defaults apply.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using SmartLibrary;
using SmartLibrary.Common;
using SmartLibrary.Objects;
using Xunit;

public class NotificationBoxTests
{
    /// <summary>
    /// The most recently opened visible form whose type name is LTNotificationBoxForm, or null if
    /// there is none.
    /// </summary>
    private static Form Shown() => Application.OpenForms.Cast<Form>().LastOrDefault(f => f.GetType().Name == "LTNotificationBoxForm" && f.Visible);

    [Fact]
    public void ShowDrawsTheThemedBoxAndClosesAfterVisibleFor()
    {
        // Negative Base_Location offsets with Base_Location_Bottom_Right count back from the
        // virtual screen's bottom-right corner. Width minus 310 and height minus 90 leave the
        // 300x80 box 10 pixels from each edge.
        LTThemeNotificationBox theme = new LTThemeNotificationBox { Name = "Box", Width = 300, Height = 80, Base_Location = new Point(-310, -90), Base_Location_Bottom_Right = true };
        theme.Background = new Bitmap(10, 10);
        using (Graphics g = Graphics.FromImage(theme.Background)) g.Clear(Color.Teal);
        Ui.Project(theme);
        // VisibleFor is short enough that the box closes within Pump's wait at the end of the
        // test.
        LTNotificationBox box = new LTNotificationBox { ThemeName = "Box", Text = "Hello", VisibleFor = 400, Fade = false, RememberLocation = false };
        box.Show();
        Assert.True(Ui.Pump(() => Shown() != null));
        Form form = Shown();
        Assert.Equal(new Size(300, 80), form.Size);
        Assert.Equal(new Point(SystemInformation.VirtualScreen.Width - 310, SystemInformation.VirtualScreen.Height - 90), form.Location);
        Bitmap face = new Bitmap(300, 80);
        form.DrawToBitmap(face, new Rectangle(0, 0, 300, 80));
        Assert.Equal(Color.Teal.ToArgb(), face.GetPixel(5, 5).ToArgb());
        Assert.True(Ui.Pump(() => !form.Visible || form.IsDisposed));
    }

    [Fact]
    public void WithoutAThemeTheDefaultsApplyAndTheBoxFadesIn()
    {
        Ui.Project();
        LTNotificationBox box = new LTNotificationBox(new System.ComponentModel.Container()) { Text = "Plain" };
        Assert.True(box.Fade && box.RememberLocation);
        Assert.Equal(5000, box.VisibleFor);
        Assert.Equal(ContentAlignment.MiddleCenter, box.TextAlign);
        // Show with a point puts the box exactly there.
        box.Show(new Point(50, 60));
        Assert.True(Ui.Pump(() => Shown() != null));
        Form form = Shown();
        Assert.Equal(new Point(50, 60), form.Location);
        // With Fade on by default, opacity rises until it reaches 1.0.
        Assert.True(Ui.Pump(() => form.Opacity >= 1.0));
        // The close button closes the box and stops its close timer.
        Ui.Call(form.Controls.OfType<PictureBox>().Single(p => p.Name == "PictureBoxClose"), "OnMouseUp", new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0));
        Assert.False(((System.Timers.Timer)Ui.Field(form, "TimerClose")).Enabled);
    }

    [Fact]
    public void ClickingTheLinkRaisesEventMessageClickedAndTheBoxDrags()
    {
        Ui.Project();
        // LinkArea (0,5) covers "Click", so the label has a single link.
        LTNotificationBox box = new LTNotificationBox { Text = "Click here", LinkArea = new LinkArea(0, 5), Fade = false };
        LTEvent clicked = null;
        box.EventMessageClicked += (s, e) => clicked = e;
        // Show returns an int handle, and the clicked event carries it back in ObjRef1.
        int handle = box.Show(new Point(100, 100));
        Assert.True(Ui.Pump(() => Shown() != null));
        Form form = Shown();
        LinkLabel link = form.Controls.OfType<LinkLabel>().Single();
        Ui.Call(link, "OnLinkClicked", new LinkLabelLinkClickedEventArgs(link.Links[0]));
        Assert.Equal(handle, clicked.ObjRef1);

        // Worked example: the form is at (100,100) and the press is at client (20,10), so the
        // pointer is at (120,110). Moving it to (220,160), a move of (100,50), drags the form to
        // (200,150).
        Cursor.Position = new Point(120, 110);
        Ui.Call(form, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 20, 10, 0));
        Cursor.Position = new Point(220, 160);
        Ui.Pump(() => Control.MousePosition == new Point(220, 160));
        Ui.Call(form, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, 120, 60, 0));
        Assert.Equal(new Point(200, 150), form.Location);
        form.Close();
    }
}
