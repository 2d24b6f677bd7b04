// Stand-in for the help programs the program starts (Help.exe, and "G Help.exe" for German): a window
// naming the help and its language. The language comes from the program's own file name.
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

class Help
{
    [STAThread]
    static void Main()
    {
        bool german = Path.GetFileName(Application.ExecutablePath).StartsWith("G ");
        Form form = new Form { Text = german ? "Hilfe" : "Help", ClientSize = new Size(360, 120) };
        form.Controls.Add(new Label
        {
            Dock = DockStyle.Fill,
            TextAlign = ContentAlignment.MiddleCenter,
            Text = german ? "Hilfe (Deutsch)" : "Help (English)"
        });
        Application.Run(form);
    }
}
