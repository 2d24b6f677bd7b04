/*
 * Ui.Project replaces the process-wide themes store: it serializes the given themes with
 * BinaryFormatter into a fresh temporary folder, clears ixIsInitialized and initializes from a
 * ProjectFolder there. Pump runs the message loop while a test waits for a condition. Call and
 * Field reach protected or private members by reflection. WithDialogs answers forms that open
 * during a blocking call, and Click returns an answer that presses a named button. All and Face
 * search and draw controls.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization.Formatters.Binary;
using System.Threading;
using System.Windows.Forms;
using SmartLibrary;
using SmartLibrary.Collections;
using Stubs.VisualStudio;

/// <summary>Helpers: a themes store in a project folder, pumping events, and closing dialogs a test opens.</summary>
static class Ui
{
    /// <summary>
    /// A new GUID folder per call keeps stores apart. With no themes, no file is written and the
    /// store loads empty.
    /// </summary>
    public static ProjectFolder Project(params object[] themes)
    {
        string dir = Path.Combine(Path.GetTempPath(), "themes" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        if (themes.Length > 0)
        {
            LTIObjectCollection store = new LTIObjectCollection();
            foreach (object theme in themes) store.Add(theme);
            using (Stream s = File.Create(Path.Combine(dir, "SmartLibrary.themes"))) new BinaryFormatter().Serialize(s, store);
        }
        ProjectFolder project = new ProjectFolder(dir);
        LTThemesLibrary.ixIsInitialized = false;
        LTThemesLibrary.Initialize(project.Project, null);
        return project;
    }

    /// <summary>
    /// Runs DoEvents every 10 ms until the condition holds or the time runs out. The final
    /// evaluation is returned, so true means the condition held at the end.
    /// </summary>
    public static bool Pump(Func<bool> until, int milliseconds = 3000)
    {
        DateTime end = DateTime.Now.AddMilliseconds(milliseconds);
        while (!until() && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(10); }
        return until();
    }

    /// <summary>
    /// Finds an instance method by name, public or not. An unknown name makes GetMethod return
    /// null, so the call throws NullReferenceException. Overloads with the same name throw
    /// AmbiguousMatchException.
    /// </summary>
    public static object Call(object target, string method, params object[] args)
    {
        return target.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).Invoke(target, args);
    }

    public static object Field(object target, string name)
    {
        // Only instance fields declared on the object's runtime type are found.
        return target.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(target);
    }

    /// <summary>Runs the action while every form opened meanwhile is handed, once, to onDialog (a UI-thread timer).</summary>
    public static void WithDialogs(Action action, Action<Form> onDialog)
    {
        // Forms open before the action are never handed over.
        System.Collections.Generic.List<Form> seen = Application.OpenForms.Cast<Form>().ToList();
        // The Windows Forms timer ticks on the UI thread while the action's dialog runs its
        // message loop. When the action returns, the timer is disposed and no later form is
        // handled.
        using (System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 300 })
        {
            timer.Tick += (s, e) =>
            {
                // Forms whose handle does not exist yet are skipped and picked up on a later tick.
                foreach (Form f in Application.OpenForms.Cast<Form>().Except(seen).Where(o => o.IsHandleCreated).ToArray())
                {
                    seen.Add(f);
                    // BeginInvoke lets the tick handler return before onDialog runs, for example
                    // before it closes the form.
                    f.BeginInvoke((MethodInvoker)(() => onDialog(f)));
                }
            };
            timer.Start();
            action();
        }
    }

    /// <summary>Clicks the dialog's button whose text (without '&amp;') is one of the given ones.</summary>
    public static Action<Form> Click(params string[] texts)
    {
        return form =>
        {
            // "&Yes" matches "Yes". The first matching button anywhere in the form is clicked, and
            // with no match nothing happens.
            Button button = All(form).OfType<Button>().FirstOrDefault(b => texts.Contains(b.Text.Replace("&", "")));
            if (button != null) button.PerformClick();
        };
    }

    /// <summary>
    /// Depth first, each child before its own descendants. The parent itself is not included.
    /// </summary>
    public static System.Collections.Generic.IEnumerable<Control> All(Control parent)
    {
        foreach (Control child in parent.Controls)
        {
            yield return child;
            foreach (Control grandchild in All(child)) yield return grandchild;
        }
    }

    public static Bitmap Face(Control control)
    {
        Bitmap b = new Bitmap(control.Width, control.Height);
        // The control is drawn at its current size into a new bitmap, which the caller owns.
        control.DrawToBitmap(b, new Rectangle(0, 0, control.Width, control.Height));
        return b;
    }
}
