// A form whose buttons are themed by LTButtonExtender from the themes store embedded in this program,
// a button that shows an LTNotificationBox and one that opens the themes editor on a project folder.
// Usage: SmartLibraryExample.exe [projectFolder]  (the folder whose SmartLibrary.themes the editor edits)
using System;
using System.Drawing;
using System.Windows.Forms;
using SmartLibrary;
using SmartLibrary.Common;
using SmartLibrary.Editors;

class Example : Form
{
    private readonly LTButtonExtender themes = new LTButtonExtender();
    private readonly LTNotificationBox notification = new LTNotificationBox();

    private Example(string projectFolder)
    {
        Text = "SmartLibrary example";
        ClientSize = new Size(360, 200);
        Button notify = AddButton("Show notification", 20, 20, 150, 30);
        Button editor = AddButton("Themes editor", 190, 20, 150, 30);
        Button about = AddButton("About", 20, 70, 150, 30);
        Button disabled = AddButton("Disabled", 190, 70, 150, 30);
        Button vertical = AddButton("Up", 20, 120, 40, 70);
        Button plain = AddButton("Unknown theme", 190, 120, 150, 30);
        disabled.Enabled = false;
        foreach (Button b in new[] { notify, editor, about, disabled, vertical })
            themes.SetThemeName(b, "Button XP Silver");
        themes.SetTextVertical(vertical, true);
        themes.SetHoverForeColor(notify, Color.DarkBlue);
        themes.SetThemeName(plain, "No such theme");

        notification.ThemeName = "Notification Silver";
        notification.Text = "A notification: click here";
        notification.LinkArea = new LinkArea(16, 10);
        notification.TextAlign = ContentAlignment.TopLeft; // Mono's LinkLabel draws no text when centred
        notification.EventMessageClicked += (s, e) => Text = "Notification " + e.ObjRef1 + " clicked";
        notify.Click += (s, e) => notification.Show();
        about.Click += (s, e) => new LTAboutBox().ShowDialog();
        editor.Click += (s, e) =>
        {
            LTThemesEditorForm form = new LTThemesEditorForm();
            form.DTEProject = new Stubs.VisualStudio.ProjectFolder(projectFolder).Project;
            form.ShowDialog();
            themes.Regenerate();
        };
    }

    private Button AddButton(string text, int x, int y, int width, int height)
    {
        Button b = new Button { Text = text, Bounds = new Rectangle(x, y, width, height) };
        Controls.Add(b);
        return b;
    }

    [STAThread]
    static void Main(string[] args)
    {
        Application.Run(new Example(args.Length > 0 ? args[0] : Environment.CurrentDirectory));
    }
}
