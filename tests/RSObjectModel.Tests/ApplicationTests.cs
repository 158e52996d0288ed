/*
 * Drives the static shell object model (Application and its Documents, Tabs, Explorers, Menus and
 * MainMenuItems collections) through xUnit facts. Most facts attach a handler that writes into a
 * captured local, make one call inside try, detach the handler in finally, and only then assert on
 * what was captured. Whatever a fact adds to a shared collection or static property it removes or
 * resets before it ends, so the next fact starts from the same state. Parallel runs are turned off
 * for the assembly because every fact touches that one static state.
 */
using System;
using System.Collections.Generic;
using RSObjectModel;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace RSObjectModel.Tests
{
    // The shell object model is one static instance, so every test undoes what it adds.
    public class ApplicationEventTests
    {
        [Fact]
        public void ShowStatusReachesItsSubscriber()
        {
            string seen = null;
            Application.StringEventHandler h = (s, e) => seen = e.Data;
            Application.OnShowStatus += h;
            try { Application.ShowStatus(this, "Saving..."); }
            finally { Application.OnShowStatus -= h; }
            Assert.Equal("Saving...", seen);
        }

        [Fact]
        public void SetStyleKeepsTheStyleAndTellsSubscribers()
        {
            string seen = null;
            Application.StringEventHandler h = (s, e) => seen = e.Data;
            Application.OnSetStyle += h;
            try { Application.SetStyle(this, "Silver"); }
            finally { Application.OnSetStyle -= h; }
            Assert.Equal("Silver", seen);
            Assert.Equal("Silver", Application.UIStyle);
        }

        [Fact]
        public void OpenAndDeleteReachSubscribersOnlyWithAnIdAndAType()
        {
            var opened = new List<string>();
            var deleted = new List<string>();
            // ItemEventHandler takes its args by ref, so the lambda has to spell out its parameter
            // types, ref included.
            Application.ItemEventHandler open = (object s, ref RSItemArgs e) => opened.Add(e.ItemId);
            Application.ItemEventHandler delete = (object s, ref RSItemArgs e) => deleted.Add(e.ItemType);
            Application.OnOpen += open;
            Application.OnDelete += delete;
            try
            {
                // Arguments run name, type, id, number: noType has an empty type and noId a null
                // id, while good has both.
                var good = new RSItemArgs("Smith", "Contacts", "C1", 0);
                var noType = new RSItemArgs("Smith", "", "C2", 0);
                var noId = new RSItemArgs("Smith", "Contacts", null, 0);
                // Open and Delete take their args by ref, which is why each set of args sits in a
                // local variable.
                Application.Open(this, ref good);
                Application.Open(this, ref noType);
                Application.Open(this, ref noId);
                Application.Delete(this, ref good);
                Application.Delete(this, ref noType);
            }
            finally
            {
                Application.OnOpen -= open;
                Application.OnDelete -= delete;
            }
            // Of the three Open calls only good gets through, so an empty type is turned away just
            // as a null id is; of the two Delete calls only good gets through as well.
            Assert.Equal(new[] { "C1" }, opened);
            Assert.Equal(new[] { "Contacts" }, deleted);
        }

        [Fact]
        public void SetReminderReachesItsSubscriber()
        {
            string seen = null;
            // ItemName is the first constructor argument, "Call back" here.
            Application.ItemEventHandler h = (object s, ref RSItemArgs e) => seen = e.ItemName;
            Application.OnSetReminder += h;
            try
            {
                var args = new RSItemArgs("Call back", "Contacts", "C1", 0);
                Application.SetReminder(this, ref args);
            }
            finally { Application.OnSetReminder -= h; }
            Assert.Equal("Call back", seen);
        }
    }

    public class CollectionTests
    {
        [Fact]
        public void ADocumentAddedAndShownIsAnnouncedThenRemoved()
        {
            var docs = Application.Documents;
            // The handlers are attached after New and before Add, so added can only come from the
            // Add call.
            var doc = docs.New("Smith", "Contact", "C1");
            ItemBase added = null, shown = null, removed = null;
            CollectionAddHandler onAdd = (c, e) => added = e.Item;
            ItemShowHandler onShow = (i, e) => shown = i;
            CollectionRemoveHandler onRemove = (c, e) => removed = e.Item;
            docs.OnItemCollectionAdd += onAdd;
            docs.OnItemShow += onShow;
            docs.OnItemCollectionRemove += onRemove;
            try
            {
                docs.Add(doc);
                // Show is announced through the collection's OnItemShow, with the document itself
                // as the first handler argument.
                doc.Show();
                Application.ActiveDocument = doc;
                Assert.Same(doc, Application.ActiveDocument);
                docs.Remove(doc);
            }
            finally
            {
                docs.OnItemCollectionAdd -= onAdd;
                docs.OnItemShow -= onShow;
                docs.OnItemCollectionRemove -= onRemove;
                // ActiveDocument is static, so it goes back to null even if an assertion inside
                // try fails.
                Application.ActiveDocument = null;
            }
            Assert.Same(doc, added);
            Assert.Same(doc, shown);
            Assert.Same(doc, removed);
            // Remove both raises OnItemCollectionRemove and takes the document out of the
            // collection.
            Assert.False(docs.Contains(doc));
        }

        [Fact]
        public void ATabFindsItsDocumentAndLeavesTheCollectionWhenClosed()
        {
            var doc = Application.Documents.New("Acme", "Company", "K1");
            var tab = Application.Tabs.New("Acme", doc);
            Application.Tabs.Add(tab);
            // GetTabForDocument looks the tab up by its document and gives null once that tab has
            // left Tabs.
            Assert.Same(tab, Application.Tabs.GetTabForDocument(doc));
            // Close alone takes the tab out of Tabs, which is why this fact needs no finally.
            tab.Close();
            Assert.False(Application.Tabs.Contains(tab));
            Assert.Null(Application.Tabs.GetTabForDocument(doc));
        }

        [Fact]
        public void ADirtyTabRefusesToCloseItsDocument()
        {
            // The document and tab are built directly, outside the Application collections, so
            // there is nothing to clean up.
            var doc = new Document("Acme", "Company", "K1", null);
            var tab = new Tab("Acme", doc);
            doc.IsDirty = true;
            // Each change to IsDirty is followed by a property-change notification before
            // QueryClose is asked.
            doc.NotifyChange(ItemBase.NOTIFICATION_PROPERTY_CHANGE);
            var args = new DialogResultArgs();
            doc.QueryClose(this, ref args);
            Assert.True(args.Cancel);
            doc.IsDirty = false;
            doc.NotifyChange(ItemBase.NOTIFICATION_PROPERTY_CHANGE);
            // A fresh DialogResultArgs keeps the Cancel left by the first call from carrying over
            // to the second.
            args = new DialogResultArgs();
            doc.QueryClose(this, ref args);
            Assert.False(args.Cancel);
        }

        [Fact]
        public void SelectingAnExplorerReplacesTheSingleSelection()
        {
            var explorers = Application.Explorers;
            var contacts = explorers.New("Contacts", null, null);
            var companies = explorers.New("Companies", null, null);
            explorers.Add(contacts);
            explorers.Add(companies);
            try
            {
                Assert.Same(contacts, explorers["Contacts"]);
                // Selecting an explorer makes it ActiveExplorer; selecting contacts next clears
                // companies, leaving one selected item.
                companies.Selected = true;
                Assert.Same(companies, Application.ActiveExplorer);
                contacts.Selected = true;
                Assert.Same(contacts, Application.ActiveExplorer);
                Assert.Equal(1, explorers.SelectedItems.Count);
                Assert.False(companies.Selected);
            }
            finally
            {
                // The selection is cleared before both explorers are removed, so no selection
                // outlives them in the static collection.
                explorers.Selected = null;
                explorers.Remove(contacts);
                explorers.Remove(companies);
            }
        }
    }

    public class MenuTests
    {
        [Fact]
        public void AMainMenuItemClickReachesTheCollectionsSubscribers()
        {
            var menu = Application.Menus.New("Main", "", "tag", null);
            Application.Menus.Add(menu);
            // Menus[0] is taken to be the menu just added, which holds only while no other menu
            // comes first; FindByTag("tag") then finds the item through that menu's tag.
            var item = new MainMenuItem("Temp Staff2", "Test", Application.Menus[0].Tag, this);
            Application.MainMenuItems.Add(item);
            MainMenuItem clicked = null;
            object source = null;
            MainMenuItemClickHandler h = (i, s) => { clicked = i; source = s; };
            Application.MainMenuItems.OnClick += h;
            try
            {
                Assert.Same(item, Application.MainMenuItems.FindByTag("tag"));
                // The indexer finds the item by its name, and the argument to Click reaches the
                // OnClick handler as its second argument.
                Application.MainMenuItems["Temp Staff2"].Click("menu");
            }
            finally
            {
                Application.MainMenuItems.OnClick -= h;
                Application.MainMenuItems.Remove(item);
                Application.Menus.Remove(menu);
            }
            Assert.Same(item, clicked);
            Assert.Equal("menu", source);
            // Once the item is removed, looking it up by name gives null.
            Assert.Null(Application.MainMenuItems["Temp Staff2"]);
        }
    }
}
