/*
 * Covers LTThemesLibrary loading its shared store from themes embedded in an assembly or from a
 * project's SmartLibrary.themes file. It also checks LTThemeConverter's lists of theme names,
 * LTComponentDesigner's verbs and LTIObjectCollection's events and errors. ixIsInitialized is
 * cleared before Initialize whenever a reload is wanted, because Initialize leaves an already
 * loaded store in place.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using SmartLibrary;
using SmartLibrary.Collections;
using SmartLibrary.Common;
using SmartLibrary.Converters;
using SmartLibrary.Designers;
using SmartLibrary.Objects;
using Xunit;

public class StoreAndDesignTests
{
    [Fact]
    public void StoreLoadsFromTheProgramsEmbeddedThemes()
    {
        // The test assembly's embedded themes include "Button XP Silver". An unknown name gives
        // null, not an exception.
        LTThemesLibrary.ixIsInitialized = false;
        LTThemesLibrary.Initialize(null, typeof(StoreAndDesignTests).Assembly);
        Assert.IsType<LTThemeButton>(LTThemesLibrary.SharedThemesStore["Button XP Silver"]);
        Assert.Null(LTThemesLibrary.SharedThemesStore["No such theme"]);
    }

    [Fact]
    public void StoreIsEmptyNotNullWithoutThemesOrWithABadFileAndLoadsOnce()
    {
        LTThemesLibrary.ixIsInitialized = false;
        // With neither a project nor an assembly, the store is empty rather than null.
        LTThemesLibrary.Initialize(null, null);
        Assert.Empty(LTThemesLibrary.SharedThemesStore);

        var project = Ui.Project();
        Assert.Empty(LTThemesLibrary.SharedThemesStore);
        // A themes file that does not hold a serialized store leaves the store empty without
        // throwing.
        File.WriteAllText(project.FullPath + "SmartLibrary.themes", "not a store");
        LTThemesLibrary.ixIsInitialized = false;
        LTThemesLibrary.Initialize(project.Project, null);
        Assert.Empty(LTThemesLibrary.SharedThemesStore);

        Ui.Project(new LTThemeButton { Name = "Loaded" });
        // The flag is not cleared here, so the store already loaded from the project stays, even
        // though an assembly is passed.
        LTThemesLibrary.Initialize(null, typeof(StoreAndDesignTests).Assembly);
        Assert.NotNull(LTThemesLibrary.SharedThemesStore["Loaded"]);
    }

    /// <summary>
    /// Carries only the edited object as Instance. Every other member returns null or does nothing.
    /// </summary>
    private class Context : ITypeDescriptorContext
    {
        public object Instance { get; set; }
        public IContainer Container => null;
        public PropertyDescriptor PropertyDescriptor => null;
        public object GetService(Type serviceType) => null;
        public void OnComponentChanged() { }
        public bool OnComponentChanging() => true;
    }

    [Fact]
    public void ConverterListsTheStoresThemesForTheEditedObject()
    {
        Ui.Project(new LTThemeButton { Name = "B" }, new LTThemeNotificationBox { Name = "N" });
        LTThemeConverter converter = new LTThemeConverter();
        Assert.True(converter.GetStandardValuesSupported(null));
        // The edited object picks the kind of theme: a Button gets button themes and an
        // LTNotificationBox gets box themes. A null context gets every theme in store order.
        Assert.Equal(new[] { "B" }, converter.GetStandardValues(new Context { Instance = new Button() }).Cast<string>());
        Assert.Equal(new[] { "N" }, converter.GetStandardValues(new Context { Instance = new LTNotificationBox() }).Cast<string>());
        Assert.Equal(new[] { "B", "N" }, converter.GetStandardValues(null).Cast<string>());
    }

    /// <summary>
    /// A design-mode site that answers only the ProjectItem service, with Item, so the designer can
    /// reach the project's themes file.
    /// </summary>
    private class Site : ISite
    {
        public EnvDTE.ProjectItem Item;
        public IComponent Component { get; set; }
        public IContainer Container => null;
        public bool DesignMode => true;
        public string Name { get; set; }
        public object GetService(Type serviceType) => serviceType == typeof(EnvDTE.ProjectItem) ? Item : null;
    }

    [Fact]
    public void DesignerCommandsOpenTheEditorOnTheProjectAndTheAboutBox()
    {
        var project = Ui.Project(new LTThemeButton { Name = "Design" });
        LTButtonExtender extender = new LTButtonExtender();
        extender.Site = new Site { Component = extender, Item = project.Item("SmartLibrary.themes") };
        LTComponentDesigner designer = new LTComponentDesigner();
        designer.Initialize(extender);
        Assert.Equal(2, designer.Verbs.Count);

        string opened = null;
        // The editor form reports the names it lists and is closed. Any other form it opens is
        // answered No.
        Ui.WithDialogs(() => designer.Verbs[0].Invoke(), f =>
        {
            if (f is SmartLibrary.Editors.LTThemesEditorForm)
            {
                opened = string.Join(",", Ui.All(f).OfType<ListView>().Single().Items.Cast<ListViewItem>().Select(i => i.SubItems[1].Text));
                f.Close();
            }
            else Ui.Click("No")(f);
        });
        Assert.Equal("Design", opened);
        // The second verb opens LTAboutBox.
        Ui.WithDialogs(() => designer.Verbs[1].Invoke(), f => { opened = f.GetType().Name; f.Close(); });
        Assert.Equal("LTAboutBox", opened);
    }

    [Fact]
    public void CollectionRaisesEventsAndReportsMissingItems()
    {
        LTIObjectCollection store = new LTIObjectCollection();
        System.Collections.Generic.List<string> events = new System.Collections.Generic.List<string>();
        store.EventInsert += (s, e) => events.Add("insert");
        store.EventInsertComplete += (s, e) => events.Add("inserted");
        store.EventRemoveComplete += (s, e) => events.Add("removed");
        LTThemeButton one = new LTThemeButton { Name = "one" }, two = new LTThemeButton { Name = "two" };
        // Each Add raises insert, then inserted. MoveDown on the first of two items moves it to
        // index 1 and returns true.
        store.Add(one);
        store.Add(two);
        Assert.True(store.MoveDown(one));
        Assert.Same(one, store[1]);
        store.Remove(one);
        Assert.Equal(new[] { "insert", "inserted", "insert", "inserted", "removed" }, events);
        // Adding something that is not a theme, or moving an item no longer in the collection,
        // throws a plain Exception with these message prefixes.
        Assert.StartsWith("On Validate Error", Assert.Throws<Exception>(() => store.Add("not a theme")).Message);
        Assert.StartsWith("MoveDown Error", Assert.Throws<Exception>(() => store.MoveDown(one)).Message);
    }
}
