/*
 * Drives the main form through its menus, toolbar buttons and event handlers to check how
 * bookmarks and categories are made, edited, moved, opened and searched. Each step is checked both
 * in the window's controls and in the database through SQL. Each test opens its own form with
 * TestDb.Open and disposes it at the end. Dialogs and message boxes are answered by handlers that
 * are set up before the click that brings them up, and the captured message text is checked after
 * that click returns. After categories are inserted through SQL, LoadCategoryTree is called so the
 * tree shows them.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace StorURL.Tests
{
    public class BookmarkTests
    {
        /// <summary>
        /// Returns the texts of the list view's items in their display order, so assertions compare
        /// what the user sees rather than database rows.
        /// </summary>
        private static string[] Names(StorURLForm f)
        {
            return TestDb.Get<ListView>(f, "lvMain").Items.Cast<ListViewItem>().Select(i => i.Text).ToArray();
        }

        /// <summary>
        /// Marks the items at these indexes as selected without clearing any earlier selection, so
        /// successive calls add to the selection.
        /// </summary>
        private static void SelectItems(StorURLForm f, params int[] indexes)
        {
            foreach (int i in indexes) { TestDb.Get<ListView>(f, "lvMain").Items[i].Selected = true; }
        }

        /// <summary>
        /// Types the text into the next input box and presses its OK.
        /// </summary>
        private static void AnswerInput(string text)
        {
            // The exact-type test matches only a plain Form that holds a TextBox, so the program's
            // own dialog classes deriving from Form are not caught; the matched form must have an
            // AcceptButton, because that is what gets clicked.
            TestDb.OnForm(x => x.GetType() == typeof(Form) && x.Controls.OfType<TextBox>().Any(), d =>
            {
                // Only the first TextBox is filled, so an input box with several fields would get
                // the text in its first one.
                d.Controls.OfType<TextBox>().First().Text = text;
                ((Button)d.AcceptButton).PerformClick();
            });
        }

        /// <summary>
        /// Drops the data on the tree node with this text, as the mouse would.
        /// </summary>
        private static void DropOn(StorURLForm f, string node, DataObject data)
        {
            TreeView tv = TestDb.Get<TreeView>(f, "tvMain");
            // Select is used here to find the node, and it also makes that node the selected
            // category, so after a drop the list shows the target's contents.
            Rectangle bounds = TestDb.Select(f, node).Bounds;
            // The point lies 5 pixels inside the node's left edge at half its height, and it is
            // turned into screen coordinates because DragEventArgs carry screen positions.
            Point p = tv.PointToScreen(new Point(bounds.X + 5, bounds.Y + bounds.Height / 2));
            DragEventArgs e = new DragEventArgs(data, 0, p.X, p.Y, DragDropEffects.All, DragDropEffects.None);
            // The same args object goes to both handlers, in the order a real drag follows, so an
            // Effect set in DragOver is still there for DragDrop.
            TestDb.Call(f, "tvMain_DragOver", tv, e);
            TestDb.Call(f, "tvMain_DragDrop", tv, e);
        }

        [Fact]
        public void NewBookmarkGoesIntoTheSelectedCategoryAndADuplicateURLIsReported()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // This is set on the form's live settings before any bookmark is added, for the
                // duplicate check near the end.
                TestDb.Get<StorURLSettings>(f, "AppSettings").CheckDuplicateOnAdd = true;
                string seen = null;
                // With Starred selected, New is expected to give only the "Select the category"
                // message and no dialog.
                TestDb.Select(f, "Starred");
                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                TestDb.Click(f, "newBookmarkToolStripMenuItem");
                Assert.Contains("Select the category", seen);

                TestDb.Select(f, "Default");
                // This handler runs once the New click below opens the dialog. The first OK, with
                // a URL but no name, must be refused with a message and leave the dialog open. The
                // second OK, after the name is filled, saves the bookmark.
                TestDb.OnForm<AddBookmark>(d =>
                {
                    d.BookmarkURL = "http://one.example/";
                    TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                    TestDb.Get<Button>(d, "bOK").PerformClick();
                    Assert.True(d.Visible);
                    d.BookmarkName = "One";
                    d.BookmarkTags = "first";
                    TestDb.Get<Button>(d, "bOK").PerformClick();
                });
                TestDb.Click(f, "newBookmarkToolStripMenuItem");
                // The message seen inside the dialog can only be checked here, after the click
                // that opened the dialog has returned.
                Assert.Contains("needs a name and a URL", seen);
                // Parent 1 is the Default category's id, which the drag test below also relies on.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where parent = 1 and name = 'One' and url = 'http://one.example/' and tags = 'first'"));
                Assert.Equal("One", TestDb.Get<ListView>(f, "lvMain").SelectedItems[0].Text);

                // The same URL again from the toolbar's New button: reported, and No leaves it out.
                TestDb.OnForm<AddBookmark>(d => { d.BookmarkName = "Again"; d.BookmarkURL = "http://one.example/"; d.DialogResult = DialogResult.OK; });
                // Setting DialogResult directly closes the dialog as OK without going through its
                // button. Answering No to the duplicate prompt then keeps the second row out, so
                // the count stays 1.
                TestDb.AnswerMessage(DialogResult.No, s => seen = s);
                // PerformButtonClick fires the split button's main part, not its drop-down.
                TestDb.Get<ToolStripSplitButton>(f, "tbutNewBookmark").PerformButtonClick();
                Assert.Contains("already stored in the category \"Default\"", seen);
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where url = 'http://one.example/'"));
            }
        }

        [Fact]
        public void PropertiesChangeTheBookmarkAndStoreItsPasswordEncrypted()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.Select(f, "Default");
                // Index 0 is the seeded bookmark, the only one Default holds in a fresh database.
                SelectItems(f, 0);
                TestDb.OnForm<AddBookmark>(d =>
                {
                    Assert.Equal("LantaVia Software", d.BookmarkName);
                    d.BookmarkName = "Renamed";
                    d.BookmarkUsername = "me";
                    d.BookmarkPassword = "secret";
                    d.BookmarkStarred = true;
                    d.DialogResult = DialogResult.OK;
                });
                TestDb.Click(f, "editPropertiesToolStripMenuItem");

                // The row is found by all three edited fields together, which checks that each of
                // them was saved; the password column holds the encrypted text.
                string stored = (string)TestDb.Sql(f, "select password from urls where name = 'Renamed' and username = 'me' and starred = 1");
                Assert.NotEqual("secret", stored);
                // Decrypting with the form's ApplicationPassword and Salt gives the typed text
                // back, so the value was encrypted and not merely altered.
                Assert.Equal("secret", AESEncryption.Decrypt(stored, TestDb.Get<string>(f, "ApplicationPassword"), TestDb.Get<string>(f, "Salt"), "sha256", 2, "StorURLInitialVe", 256));
                Assert.Equal(new[] { "Renamed" }, Names(f));
                // The details panel's title follows the rename without the item being selected
                // again.
                Assert.Equal("Renamed", TestDb.Get<Label>(f, "lSiteTitle").Text);

                string shown = null;
                // Reopening the dialog from the details panel's edit button shows the password
                // decrypted; Cancel leaves the row as it was.
                TestDb.OnForm<AddBookmark>(d => { shown = d.BookmarkPassword; d.DialogResult = DialogResult.Cancel; });
                TestDb.Get<Button>(f, "bEditSite").PerformClick();
                Assert.Equal("secret", shown);
            }
        }

        [Fact]
        public void CategoriesAreMadeRenamedPromotedAndDeletedWithTheirContents()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.Select(f, "Default");
                // An empty name creates nothing, so the table still holds only the Default
                // category.
                AnswerInput("");
                TestDb.Click(f, "newCategoryToolStripMenuItem");
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from categories"));

                AnswerInput("News");
                TestDb.Click(f, "newCategoryToolStripMenuItem");
                // Sub is made while the new News category is selected, and its parent turns out to
                // be News, so creating a category selects it.
                AnswerInput("Sub");
                TestDb.Click(f, "newCategoryToolStripMenuItem");
                AnswerInput("Sport");
                // The root command makes Sport at the top level even though Sub is selected.
                TestDb.Click(f, "newRootCategoryToolStripMenuItem");
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from categories c join categories p on c.parent = p.id where c.name = 'Sub' and p.name = 'News' and p.parent = 1"));
                // Sport lands between Default and Starred; only the first three root nodes are
                // compared, so any nodes after Starred don't matter.
                Assert.Equal(new[] { "Default", "Sport", "Starred" }, TestDb.Get<TreeView>(f, "tvMain").Nodes.Cast<TreeNode>().Take(3).Select(n => n.Text));

                TestDb.Select(f, "News");
                AnswerInput("World");
                TestDb.Click(f, "renameCategoryToolStripMenuItem");
                // Promote moves World from under Default to the root, and parent 0 in the table
                // marks a root category.
                TestDb.Click(f, "promoteCategoryToolStripMenuItem");
                Assert.Equal(0L, TestDb.Sql(f, "select parent from categories where name = 'World'"));
                Assert.Null(TestDb.Select(f, "World").Parent);

                string seen = null;
                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                // Promoting a category that is already at the root only shows a message.
                TestDb.Click(f, "promoteCategoryToolStripMenuItem");
                Assert.Contains("already a root category", seen);

                // A bookmark two levels down, inserted straight through SQL, checks that deleting
                // a category reaches the contents of its subcategories.
                TestDb.Sql(f, "insert into urls (parent, name, url) select id, 'Deep', 'http://deep.example/' from categories where name = 'Sub'");
                TestDb.Select(f, "World");
                // Answering No keeps the category and everything in it.
                TestDb.AnswerMessage(DialogResult.No);
                TestDb.Click(f, "deleteCategoryToolStripMenuItem");
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where name = 'Deep'"));
                // Answering Yes removes World, its subcategory Sub and the bookmark inside Sub.
                TestDb.AnswerMessage(DialogResult.Yes);
                TestDb.Click(f, "deleteCategoryToolStripMenuItem");
                Assert.Equal(0L, TestDb.Sql(f, "select count(*) from urls where name = 'Deep'"));
                Assert.Equal(0L, TestDb.Sql(f, "select count(*) from categories where name in ('World', 'Sub')"));
                Assert.Null(TestDb.Select(f, "World"));
            }
        }

        [Fact]
        public void BookmarksAreCopiedPastedStarredAndDeleted()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.Sql(f, "insert into urls (parent, name, url) values (1, 'Two', 'http://two.example/')");
                TestDb.Sql(f, "insert into categories (parent, name) values (0, 'Other')");
                // The tree is reloaded so the new Other category appears in it.
                TestDb.Call(f, "LoadCategoryTree");

                TestDb.Select(f, "Default");
                TestDb.Click(f, "selectAllToolStripMenuItem");
                TestDb.Click(f, "copyToolStripMenuItem");
                TestDb.Select(f, "Other");
                // Pasting copies both rows into Other while the originals stay in Default, giving
                // four bookmarks in all.
                TestDb.Click(f, "pasteToolStripMenuItem");
                Assert.Equal(new[] { "LantaVia Software", "Two" }, Names(f));
                Assert.Equal(2L, TestDb.Sql(f, "select count(*) from urls u join categories c on u.parent = c.id where c.name = 'Other'"));

                SelectItems(f, 1);
                // Starring item 1, Two, turns its flag on; the second star click below turns it
                // off again.
                TestDb.Click(f, "starSiteToolStripMenuItem");
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where starred = 1"));
                // Copy URL puts the selected bookmark's address on the system clipboard.
                TestDb.Click(f, "copyURLToolStripMenuItem");
                Assert.Equal("http://two.example/", Clipboard.GetText());
                TestDb.Click(f, "starSiteToolStripMenuItem");
                Assert.Equal(0L, TestDb.Sql(f, "select count(*) from urls where starred = 1"));

                SelectItems(f, 0, 1);
                // Both copies are selected, and answering No keeps all four rows.
                TestDb.AnswerMessage(DialogResult.No);
                TestDb.Click(f, "deleteToolStripMenuItem");
                Assert.Equal(4L, TestDb.Sql(f, "select count(*) from urls"));
                TestDb.AnswerMessage(DialogResult.Yes);
                // Answering Yes deletes only the copies in Other and leaves Default's two rows, so
                // the copies are rows of their own.
                TestDb.Click(f, "deleteToolStripMenuItem");
                Assert.Empty(Names(f));
                Assert.Equal(2L, TestDb.Sql(f, "select count(*) from urls where parent = 1"));
            }
        }

        [Fact]
        public void OpenInBrowserAndDoubleClickFollowDoubleClickMode()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // A throwaway shell script takes the browser's place. It appends its arguments as
                // one line to the .out file, so each opening adds a line.
                string browser = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".sh");
                string opened = browser + ".out";
                File.WriteAllText(browser, "#!/bin/sh\necho \"$@\" >> " + opened + "\n");
                // The script must be executable before it can be started.
                Process.Start("chmod", "+x " + browser).WaitForExit();
                StorURLSettings settings = TestDb.Get<StorURLSettings>(f, "AppSettings");
                settings.OverrideSystemBrowser = true;
                settings.OverrideBrowser = new CustomBrowser("Test", browser, "");

                TestDb.Select(f, "Default");
                SelectItems(f, 0);
                TestDb.Click(f, "tbutOpen");
                // The browser runs as its own process, so the test polls until the line appears
                // instead of reading the file at once.
                Assert.True(TestDb.WaitFor(() => File.Exists(opened) && File.ReadAllText(opened).Contains("lantavia-software.example")));

                ListView lv = TestDb.Get<ListView>(f, "lvMain");
                Rectangle r = lv.Items[0].Bounds;
                // This is a left double-click 5 pixels inside item 0's left edge, at half its
                // height.
                MouseEventArgs click = new MouseEventArgs(MouseButtons.Left, 2, r.X + 5, r.Y + r.Height / 2, 0);
                TestDb.Call(f, "lvMain_MouseDoubleClick", lv, click);
                // In double-click mode the double-click opens the bookmark again, which adds a
                // second line.
                Assert.True(TestDb.WaitFor(() => File.ReadAllLines(opened).Length == 2));

                settings.DoubleClickMode = false;
                string edited = null;
                // With the mode off, the same double-click is expected to open the properties
                // dialog instead; Cancel changes nothing, and the line count stays 2.
                TestDb.OnForm<AddBookmark>(d => { edited = d.BookmarkName; d.DialogResult = DialogResult.Cancel; });
                TestDb.Call(f, "lvMain_MouseDoubleClick", lv, click);
                Assert.Equal("LantaVia Software", edited);
                Assert.Equal(2, File.ReadAllLines(opened).Length);
            }
        }

        [Fact]
        public void DraggedBookmarksAndCategoriesMoveAndADroppedLinkIsAdded()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.Sql(f, "insert into categories (parent, name) values (0, 'Other')");
                TestDb.Call(f, "LoadCategoryTree");
                TestDb.Select(f, "Default");
                DataObject bookmarks = new DataObject();
                // SetData with a single object stores it under the format named after its type,
                // List<Bookmark>.
                bookmarks.SetData(new List<Bookmark> { TestDb.Get<ListView>(f, "lvMain").Items[0].Tag as Bookmark });
                // The drop moves the bookmark into Other, and because DropOn selects Other, the
                // list then shows the bookmark there.
                DropOn(f, "Other", bookmarks);
                Assert.Equal("Other", (string)TestDb.Sql(f, "select c.name from urls u join categories c on u.parent = c.id"));
                Assert.Equal(new[] { "LantaVia Software" }, Names(f));

                // Dragging the Other node onto Default makes Other a subcategory with parent 1.
                DropOn(f, "Default", new DataObject(TestDb.Select(f, "Other")));
                Assert.Equal(1L, TestDb.Sql(f, "select parent from categories where name = 'Other'"));
                Assert.Equal("Default", TestDb.Select(f, "Other").Parent.Text);

                // A category can't go under its own subcategory.
                DropOn(f, "Other", new DataObject(TestDb.Select(f, "Default")));
                // The refused move leaves Default at the root, with parent 0.
                Assert.Equal(0L, TestDb.Sql(f, "select parent from categories where name = 'Default'"));

                TestDb.Select(f, "Default");
                TestDb.OnForm<AddBookmark>(d => { d.BookmarkName = "Dropped"; d.DialogResult = DialogResult.OK; });
                // Text data dropped on the list is taken as a URL and opens the add dialog, which
                // the handler above names. The new row goes into the selected Default category.
                // The sender passed is null.
                TestDb.Call(f, "lvMain_DragDrop", null, new DragEventArgs(new DataObject("Text", "http://127.0.0.1:1/page"), 0, 0, 0, DragDropEffects.All, DragDropEffects.None));
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where parent = 1 and name = 'Dropped' and url = 'http://127.0.0.1:1/page'"));
            }
        }

        [Fact]
        public void QuickSearchFindAndDuplicatesFillTheSearchResults()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Two matches "sport" only through its description, Copy repeats the seeded
                // bookmark's URL for the duplicate search, and Sport is a category that matches by
                // name.
                TestDb.Sql(f, "insert into urls (parent, name, url, description) values (1, 'Two', 'http://two.example/', 'Sports news')");
                TestDb.Sql(f, "insert into urls (parent, name, url) values (1, 'Copy', 'https://www.lantavia-software.example')");
                TestDb.Sql(f, "insert into categories (parent, name) values (1, 'Sport')");
                TestDb.Call(f, "LoadCategoryTree");
                ToolStripTextBox box = TestDb.Get<ToolStripTextBox>(f, "tbQuickSearch");

                box.Text = "sport";
                // Enter in the quick search box runs the search and selects the Search Results
                // node. The lowercase query matches both the Sport category and Two, so this
                // search ignores case.
                TestDb.Call(f, "tbQuickSearch_KeyUp", box, new KeyEventArgs(Keys.Enter));
                Assert.Equal("Search Results", TestDb.Get<TreeView>(f, "tvMain").SelectedNode.Text);
                Assert.Equal(new[] { "Sport", "Two" }, Names(f));

                // The Find dialog opens with the last quick query. Turning on case matching and
                // leaving categories out makes "sport" find nothing, which is reported and leaves
                // the list empty.
                TestDb.OnForm<FindDialog>(d =>
                {
                    Assert.Equal("sport", d.SearchQuery);
                    d.SearchCase = true;
                    d.IncludeCategories = false;
                    d.DialogResult = DialogResult.OK;
                });
                string seen = null;
                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                TestDb.Click(f, "findToolStripMenuItem");
                Assert.Contains("Nothing was found for \"sport\"", seen);
                Assert.Empty(Names(f));

                box.Text = "Sport";
                // The options chosen in Find carry over to quick search: "Sport" would match the
                // category's name, yet only Two is listed, because categories are now left out.
                TestDb.Call(f, "tbQuickSearch_KeyUp", box, new KeyEventArgs(Keys.Enter));
                Assert.Equal(new[] { "Two" }, Names(f));

                // Two rows share one URL, and both are listed under the "Duplicate URLs" heading.
                TestDb.Click(f, "findDuplicatesToolStripMenuItem");
                Assert.Equal(new[] { "Copy", "LantaVia Software" }, Names(f));
                Assert.Equal("Duplicate URLs", TestDb.Get<Label>(f, "lSearchQuery").Text);

                // Clearing empties both the list and the search_results table, so the results are
                // kept in the database.
                TestDb.Click(f, "clearResultsToolStripMenuItem");
                Assert.Empty(Names(f));
                Assert.Equal(0L, TestDb.Sql(f, "select count(*) from search_results"));
            }
        }
    }
}
