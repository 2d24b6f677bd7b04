/*
 * Drives LTThemesEditorForm through its private handlers by reflection, with Ui.Call, and reads
 * its ListView, PropertyGrid and file dialog fields with Ui.Field. Any form the editor opens
 * meanwhile, such as a message box, a preview or a file dialog, is answered through
 * Ui.WithDialogs. Each test starts from its own project folder, so the shared store it sees is the
 * one Ui.Project just loaded.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using SmartLibrary;
using SmartLibrary.Collections;
using SmartLibrary.Editors;
using SmartLibrary.Objects;
using Xunit;

public class EditorTests
{
    /// <summary>
    /// Theme names come from the second column of each list item, in list order.
    /// </summary>
    private static string[] Listed(LTThemesEditorForm editor) =>
        ((ListView)Ui.Field(editor, "ListViewThemes")).Items.Cast<ListViewItem>().Select(i => i.SubItems[1].Text).ToArray();

    /// <summary>
    /// Selects only the item with that name and deselects every other one.
    /// </summary>
    private static void Select(LTThemesEditorForm editor, string name)
    {
        ListView list = (ListView)Ui.Field(editor, "ListViewThemes");
        foreach (ListViewItem item in list.Items) item.Selected = item.SubItems[1].Text == name;
    }

    private static object Selected(LTThemesEditorForm editor) => ((PropertyGrid)Ui.Field(editor, "PropertyGridThemes")).SelectedObject;

    [Fact]
    public void EditorAddsEditsPreviewsRemovesAndSavesThemesInTheProject()
    {
        var project = Ui.Project();
        LTThemesEditorForm editor = new LTThemesEditorForm();
        editor.DTEProject = project.Project;
        editor.Show();
        Assert.Equal(3, project.Items["SmartLibrary.themes"]["BuildAction"]);
        // Two button themes and one notification box theme, so names[0] and names[2] are buttons
        // and names[1] is the box.
        Ui.Call(editor, "MenuThemesAddRButton_Click", null, EventArgs.Empty);
        Ui.Call(editor, "MenuThemesAddNotificationBox_Click", null, EventArgs.Empty);
        Ui.Call(editor, "MenuThemesAddRButton_Click", null, EventArgs.Empty);
        string[] names = Listed(editor);
        Assert.Equal(3, names.Length);

        Select(editor, names[0]);
        LTThemeButton button = Assert.IsType<LTThemeButton>(Selected(editor));
        button.Name = "Mine";
        // The change handler is called with nulls after the name is set in code, and the list must
        // then show the new name.
        Ui.Call(editor, "PropertyGridThemes_PropertyValueChanged", null, null);
        Assert.Equal("Mine", Listed(editor)[0]);
        // Renaming to another theme's name opens a dialog, which is closed, and the name falls
        // back to "Mine".
        Ui.WithDialogs(() =>
        {
            button.Name = names[2];
            Ui.Call(editor, "PropertyGridThemes_PropertyValueChanged", null, null);
        }, f => f.Close());
        Assert.Equal("Mine", button.Name);

        // Previews of a button theme and of a notification box theme each open a form, which the
        // callback closes.
        Ui.WithDialogs(() => Ui.Call(editor, "MenuThemesPreview_Click", null, EventArgs.Empty), f => f.Close());
        Select(editor, names[1]);
        Assert.IsType<LTThemeNotificationBox>(Selected(editor));
        Ui.WithDialogs(() => Ui.Call(editor, "MenuThemesPreview_Click", null, EventArgs.Empty), f => f.Close());
        Select(editor, names[2]);
        Ui.Call(editor, "MenuThemesRemove_Click", null, EventArgs.Empty);
        Assert.Equal(new[] { "Mine", names[1] }, Listed(editor));

        // Saving and then opening a new editor on the same project lists the saved themes in the
        // same order.
        Ui.Call(editor, "MenuFileSave_Click", null, EventArgs.Empty);
        editor.Dispose();

        LTThemesEditorForm reopened = new LTThemesEditorForm();
        reopened.DTEProject = project.Project;
        Assert.Equal(new[] { "Mine", names[1] }, Listed(reopened));
        // New, answered Yes, empties the list.
        Ui.WithDialogs(() => Ui.Call(reopened, "MenuFileNew_Click", null, EventArgs.Empty), Ui.Click("Yes"));
        Assert.Empty(Listed(reopened));
    }

    [Fact]
    public void WithoutAProjectClosingWithYesSavesNothingAndKeepsTheStore()
    {
        Ui.Project(new LTThemeButton { Name = "Kept" });
        LTThemesEditorForm editor = null;
        // With no project, closing asks questions that are answered Yes, then OK, and the shared
        // store still holds the theme it had.
        Ui.WithDialogs(() =>
        {
            editor = new LTThemesEditorForm();
            editor.DTEProject = null;
            editor.Show();
            editor.Close();
        }, Ui.Click("Yes", "OK"));
        Assert.NotNull(LTThemesLibrary.SharedThemesStore["Kept"]);
    }

    [Fact]
    public void ClosingWithYesSavesAndReloadsTheSharedStore()
    {
        var project = Ui.Project();
        LTThemesEditorForm editor = new LTThemesEditorForm();
        editor.DTEProject = project.Project;
        editor.Show();
        // On a first run Remove, with no theme selected, does nothing.
        Ui.Call(editor, "MenuThemesRemove_Click", null, EventArgs.Empty);
        Assert.Empty(Listed(editor));
        Ui.Call(editor, "MenuThemesAddRButton_Click", null, EventArgs.Empty);
        // Closing with Yes saves, and the shared store's first theme then has the name shown in
        // the list.
        Ui.WithDialogs(() => editor.Close(), Ui.Click("Yes"));
        Assert.Equal(Listed(editor)[0], ((LTThemeButton)LTThemesLibrary.SharedThemesStore[0]).Name);
    }

    [Fact]
    public void ExportWritesTheStoreAndImportRenamesClashingThemes()
    {
        var project = Ui.Project(new LTThemeButton { Name = "One" });
        LTThemesEditorForm editor = new LTThemesEditorForm();
        editor.DTEProject = project.Project;
        // The dialog's FileName is set before Export, so clicking Save writes there. OK dismisses
        // the message that follows.
        string file = Path.Combine(project.FullPath, "exported.themes");
        ((SaveFileDialog)Ui.Field(editor, "SaveFileDialogThemes")).FileName = file;
        Ui.WithDialogs(() => Ui.Call(editor, "MenuFileExport_Click", null, EventArgs.Empty), Ui.Click("Save", "OK"));
        Assert.True(File.Exists(file));

        ((OpenFileDialog)Ui.Field(editor, "OpenFileDialogThemes")).FileName = file;
        // Importing the file back brings a second "One". The copy gets a name that starts with
        // "One" but differs from it.
        Ui.WithDialogs(() => Ui.Call(editor, "MenuFileImport_Click", null, EventArgs.Empty), Ui.Click("Open", "OK"));
        string[] names = Listed(editor);
        Assert.Equal(2, names.Length);
        Assert.StartsWith("One", names[1]);
        Assert.NotEqual("One", names[1]);
    }

    [Fact]
    public void AboutBoxOpensAndDragsByItsCaption()
    {
        SmartLibrary.Common.LTAboutBox about = new SmartLibrary.Common.LTAboutBox();
        about.Show();
        about.Location = new System.Drawing.Point(10, 10);
        Label caption = (Label)Ui.Field(about, "LabelCaption");
        // Pump waits until Control.MousePosition reports the new pointer position before the
        // handler reads it.
        Cursor.Position = new System.Drawing.Point(40, 30);
        Ui.Pump(() => Control.MousePosition == new System.Drawing.Point(40, 30));
        // Worked example: the box is at (10,10) and the pointer goes from (40,30) to (310,230), a
        // move of (270,200). The box therefore ends at (280,210).
        Ui.Call(caption, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 10, 0, 0));
        Cursor.Position = new System.Drawing.Point(310, 230);
        Ui.Pump(() => Control.MousePosition == new System.Drawing.Point(310, 230));
        Ui.Call(caption, "OnMouseMove", new MouseEventArgs(MouseButtons.Left, 0, 280, 200, 0));
        // The box moves as far as the pointer did, without jumping.
        Assert.Equal(new System.Drawing.Point(280, 210), about.Location);
        about.Close();
    }
}
