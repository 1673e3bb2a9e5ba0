/*
 * Tests the view settings of StorURLForm: the options window, always on top, night mode, the
 * information pane, font size, expanded categories, column sorting, order and widths, the floating
 * toolbar and treeview, and the tray icon. Most checks read settings.xml back through Saved, so
 * they test what was written to disk and not only the form's fields; expand state and sort column
 * are checked in the categories table. Windows the form opens modally are answered through
 * TestDb.OnForm, registered before the click that opens them. Each test opens its own form in a
 * fresh profile through TestDb.Open, except the last, which writes a settings file first.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Serialization;
using Xunit;

namespace StorURL.Tests
{
    public class ViewTests
    {
        /// <summary>
        /// The settings as the form last wrote them to settings.xml.
        /// </summary>
        private static StorURLSettings Saved(StorURLForm f)
        {
            // Reads the path from the form's SettingsFile member and reparses the file on every
            // call, so each assertion sees the latest write.
            using (StreamReader reader = new StreamReader(TestDb.Get<string>(f, "SettingsFile")))
            {
                return (StorURLSettings)new XmlSerializer(typeof(StorURLSettings)).Deserialize(reader);
            }
        }

        /// <summary>
        /// Rows of the main list by their first-column text, in display order.
        /// </summary>
        private static string[] Names(StorURLForm f)
        {
            return TestDb.Get<ListView>(f, "lvMain").Items.Cast<ListViewItem>().Select(i => i.Text).ToArray();
        }

        [Fact]
        public void EditCustomBrowsersOpensTheOptionsOnThatPageAndOkSavesAndAppliesThem()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.OnForm<OptionsWindow>(o =>
                {
                    // Tab index 1 shows that the custom-browsers entry opened the options on the
                    // browsers page.
                    Assert.Equal(1, TestDb.Get<TabControl>(o, "tabs").SelectedIndex);
                    // Each general option is a check box whose Tag is the name of its setting.
                    TestDb.Get<FlowLayoutPanel>(o, "pGeneral").Controls.Cast<CheckBox>().First(c => (string)c.Tag == "ShowApplicationToolbar").Checked = true;
                    TestDb.Get<TextBox>(o, "tbBrowserName").Text = "Gone";
                    // A path with no file behind it, so the rebuilt menu has a missing browser to
                    // show.
                    TestDb.Get<TextBox>(o, "tbBrowserPath").Text = "/no/such/browser";
                    TestDb.Call(o, "bAddBrowser_Click", null, EventArgs.Empty);
                    TestDb.Get<TextBox>(o, "tbBrowserName").Text = "Echo";
                    TestDb.Get<TextBox>(o, "tbBrowserPath").Text = "/bin/echo";
                    TestDb.Call(o, "bAddBrowser_Click", null, EventArgs.Empty);
                    TestDb.Get<Button>(o, "bOK").PerformClick();
                });
                // The last browser-menu item opens the options window handled above.
                TestDb.Get<ContextMenuStrip>(f, "browserMenu").Items.Cast<ToolStripItem>().Last().PerformClick();

                // Clicking OK saves both browsers in the order they were added.
                Assert.Equal(new[] { "Gone", "Echo" }, Saved(f).CustomBrowsers.Select(b => b.Name));
                Assert.True(Saved(f).ShowApplicationToolbar);
                // The application toolbar setting takes effect at once: the quick search box is on
                // the main toolbar.
                Assert.Contains(TestDb.Get<ToolStripTextBox>(f, "tbQuickSearch"), TestDb.Get<ToolStrip>(f, "mainToolbar").Items.Cast<ToolStripItem>());

                // The menu is built again: a browser whose file is missing is listed with the missing image.
                ToolStripBrowserMenuItem[] items = TestDb.Get<ContextMenuStrip>(f, "browserMenu").Items.OfType<ToolStripBrowserMenuItem>().ToArray();
                Assert.Equal(new[] { "Gone", "Echo" }, items.Select(i => i.Text));
                Assert.Equal(Properties.Resources.missing.Size, items[0].Image.Size);
                // The browser whose file exists gets an image of another size.
                Assert.NotEqual(items[0].Image.Size, items[1].Image.Size);
            }
        }

        [Fact]
        public void CancelledOptionsChangeNothing()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.OnForm<OptionsWindow>(o =>
                {
                    // The change is made in the window and then cancelled.
                    TestDb.Get<FlowLayoutPanel>(o, "pGeneral").Controls.Cast<CheckBox>().First(c => (string)c.Tag == "MinimizeToTray").Checked = true;
                    TestDb.Get<Button>(o, "bCancel").PerformClick();
                });
                TestDb.Click(f, "optionsToolStripMenuItem");
                Assert.False(Saved(f).MinimizeToTray);
                // Neither the settings file nor the form's in-memory AppSettings takes the change.
                Assert.False(TestDb.Get<StorURLSettings>(f, "AppSettings").MinimizeToTray);
            }
        }

        [Fact]
        public void AlwaysOnTopNightModeAndHiddenInformationPaneAreAppliedAndSaved()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Each of these menu items toggles its setting and saves it.
                TestDb.Click(f, "alwaysOnTopToolStripMenuItem");
                TestDb.Click(f, "nightModeToolStripMenuItem");
                TestDb.Click(f, "toggleInformationPaneToolStripMenuItem");
                StorURLSettings saved = Saved(f);
                Assert.True(f.TopMost && saved.TopMost);
                Assert.True(saved.NightModeEnabled && saved.HideInformationPane);
                // NightModeBackground is stored as an ARGB integer; night mode paints the tree in
                // that colour.
                Assert.Equal(Color.FromArgb(saved.NightModeBackground), TestDb.Get<TreeView>(f, "tvMain").BackColor);
                // Hiding the information pane collapses the second panel of splitContainer2.
                Assert.True(TestDb.Get<SplitContainer>(f, "splitContainer2").Panel2Collapsed);

                // The toolbar button toggles night mode off, saving it and restoring the window
                // colour on the list.
                TestDb.Click(f, "tbutNightMode");
                Assert.False(Saved(f).NightModeEnabled);
                Assert.Equal(SystemColors.Window, TestDb.Get<ListView>(f, "lvMain").BackColor);
            }
        }

        [Fact]
        public void FontSizeFromTheMenuOrTheBoxIsAppliedAndSavedAndTextThatIsNoNumberIsRefused()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // The 14 menu item sets the list font and saves it.
                TestDb.Click(f, "font14");
                Assert.Equal(14, TestDb.Get<ListView>(f, "lvMain").Font.Size);
                Assert.Equal(14, Saved(f).FontSize);

                ToolStripComboBox box = TestDb.Get<ToolStripComboBox>(f, "tbFontSize");
                box.Text = "big";
                // Text that is no number is refused: the box goes back to 14 and the saved size
                // stays.
                TestDb.Call(f, "tbFontSize_KeyUp", box, new KeyEventArgs(Keys.Enter));
                Assert.Equal("14", box.Text);
                Assert.Equal(14, Saved(f).FontSize);

                box.Text = "11";
                // Enter in the box applies a valid size to the tree as well and saves it.
                TestDb.Call(f, "tbFontSize_KeyUp", box, new KeyEventArgs(Keys.Enter));
                Assert.Equal(11, TestDb.Get<TreeView>(f, "tvMain").Font.Size);
                Assert.Equal(11, Saved(f).FontSize);
            }
        }

        [Fact]
        public void ExpandAndContractAllAreKeptPerCategory()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.Sql(f, "insert into categories (name, parent) values ('Child', 1)");
                // Child gets id 2 under Default and Grandchild sits under Child, a chain of three
                // levels.
                TestDb.Sql(f, "insert into categories (name, parent) values ('Grandchild', 2)");
                TestDb.Call(f, "LoadCategoryTree");

                TestDb.Click(f, "expandAllToolStripMenuItem");
                // Expand All marks two of the three categories in the expanded column; Grandchild
                // is the leaf.
                Assert.Equal(2L, TestDb.Sql(f, "select count(*) from categories where expanded = 1"));
                TestDb.Click(f, "contractAllToolStripMenuItem");
                Assert.Equal(0L, TestDb.Sql(f, "select count(*) from categories where expanded = 1"));

                // Expanding one node stores only that category as expanded.
                TestDb.Select(f, "Default").Expand();
                Assert.Equal("Default", TestDb.Sql(f, "select group_concat(name) from categories where expanded = 1"));
            }
        }

        [Fact]
        public void ColumnClickSortsAndReversesAndEachCategoryKeepsItsSort()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Alpha is dated 2020 and Zulu 2019, so sorting by name and by date give different
                // orders.
                TestDb.Sql(f, "insert into urls (parent, name, url, date_added) values (1, 'Alpha', 'https://a.example', '2020-01-02 10:00:00')");
                TestDb.Sql(f, "insert into urls (parent, name, url, date_added) values (1, 'Zulu', 'https://z.example', '2019-05-06 10:00:00')");
                // Selecting another view and then Default reloads the list with both new rows,
                // first sorted by name.
                TestDb.Select(f, "All Bookmarks");
                TestDb.Select(f, "Default");
                Assert.Equal(new[] { "Alpha", "LantaVia Software", "Zulu" }, Names(f));

                ListView lv = TestDb.Get<ListView>(f, "lvMain");
                // A click on the column already sorted reverses it and shows the Descending image.
                TestDb.Call(f, "lvMain_ColumnClick", lv, new ColumnClickEventArgs(0));
                Assert.Equal(new[] { "Zulu", "LantaVia Software", "Alpha" }, Names(f));
                Assert.Equal("Descending", lv.Columns[0].ImageKey);

                // Column 4 sorts by date ascending: Zulu 2019, Alpha 2020, then the sample
                // bookmark; the column is stored in Default's sortcolumn.
                TestDb.Call(f, "lvMain_ColumnClick", lv, new ColumnClickEventArgs(4));
                Assert.Equal(new[] { "Zulu", "Alpha", "LantaVia Software" }, Names(f));
                Assert.Equal("date_added", TestDb.Sql(f, "select sortcolumn from categories where id = 1"));

                TestDb.Select(f, "All Bookmarks");
                // Sorting All Bookmarks by name does not touch the date sort kept for Default.
                TestDb.Call(f, "lvMain_ColumnClick", lv, new ColumnClickEventArgs(0));
                TestDb.Select(f, "Default");
                Assert.Equal(new[] { "Zulu", "Alpha", "LantaVia Software" }, Names(f));
            }
        }

        [Fact]
        public void ReorderedAndResizedColumnsAreSaved()
        {
            using (StorURLForm f = TestDb.Open())
            {
                ListView lv = TestDb.Get<ListView>(f, "lvMain");
                // Moving column 2 to position 0 gives the display indexes per column: column 0 →
                // 1, column 1 → 2, column 2 → 0, the other four unchanged, hence "1,2,0,3,4,5,6".
                TestDb.Call(f, "lvMain_ColumnReordered", lv, new ColumnReorderedEventArgs(2, 0, lv.Columns[2]));
                Assert.Equal("1,2,0,3,4,5,6", Saved(f).ColumnOrder);

                lv.Columns[1].Width = 300;
                TestDb.Call(f, "lvMain_ColumnWidthChanged", lv, new ColumnWidthChangedEventArgs(1));
                // Widths are saved as a comma list in column order, so column 1's width is at
                // index 1.
                Assert.Equal("300", Saved(f).ColumnSizes.Split(',')[1]);
            }
        }

        [Fact]
        public void FloatingToolbarShowsTheBookmarkMenuAndHides()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // The menu item toggles the floating toolbar and saves whether it shows.
                TestDb.Click(f, "floatingToolbarToolStripMenuItem");
                FloatingToolbar toolbar = TestDb.Get<FloatingToolbar>(f, "floatingToolbar");
                Assert.True(toolbar.Visible && Saved(f).ShowFloatingToolbar);
                // The toolbar's bookmark menu lists the categories, Default first.
                Assert.Equal("Default", toolbar.BookmarkMenu.Items[0].Text);

                TestDb.Click(f, "floatingToolbarToolStripMenuItem");
                Assert.False(toolbar.Visible || Saved(f).ShowFloatingToolbar);
            }
        }

        [Fact]
        public void TreeviewArgumentOpensTheFloatingTreeviewWhichSelectsInTheMainTree()
        {
            // --treeview follows the database argument and opens the floating treeview with the
            // form.
            using (StorURLForm f = TestDb.Open(null, "--treeview"))
            {
                FloatingTreeview ftv = TestDb.Get<FloatingTreeview>(f, "ftv");
                Assert.True(ftv.Visible);
                // MyDaddy is the main form the floating treeview reports to.
                Assert.Same(f, ftv.MyDaddy);
                TreeView tree = TestDb.Get<TreeView>(ftv, "tvMain");
                Assert.Equal("Default", tree.Nodes[0].Text);

                TestDb.Sql(f, "insert into categories (name, parent) values ('Child', 1)");
                TestDb.Call(f, "LoadCategoryTree");
                // Reloads the main tree and then copies it to the floating one, so Child shows in
                // both.
                TestDb.Call(f, "UpdateFloatingTreeview");
                // Selecting Starred first makes the next step visibly change the main tree's
                // selection.
                TestDb.Select(f, "Starred");
                tree.SelectedNode = tree.Nodes[0].Nodes[0];
                Assert.Equal("Child", TestDb.Get<TreeView>(f, "tvMain").SelectedNode.Text);

                // A link added here keeps its credentials, and one added with it selected goes beside it.
                tree.SelectedNode = tree.Nodes[0];
                TestDb.OnForm<AddBookmark>(d => { d.BookmarkName = "Mail"; d.BookmarkURL = "http://mail.example/"; d.BookmarkUsername = "me"; d.BookmarkPassword = "secret"; d.DialogResult = DialogResult.OK; });
                TestDb.Call(ftv, "bAddBookmark_Click", null, EventArgs.Empty);
                string stored = (string)TestDb.Sql(f, "select password from urls where name = 'Mail' and username = 'me'");
                // The password column holds the password encrypted with the form's
                // ApplicationPassword and Salt; decrypting with them gives it back.
                Assert.Equal("secret", AESEncryption.Decrypt(stored, TestDb.Get<string>(f, "ApplicationPassword"), TestDb.Get<string>(f, "Salt"), "sha256", 2, "StorURLInitialVe", 256));
                // The last node under Default is the Mail bookmark just added; with it selected,
                // Beside goes into Default, id 1.
                tree.SelectedNode = tree.Nodes[0].LastNode;
                TestDb.OnForm<AddBookmark>(d => { d.BookmarkName = "Beside"; d.BookmarkURL = "http://beside.example/"; d.DialogResult = DialogResult.OK; });
                TestDb.Call(ftv, "bAddBookmark_Click", null, EventArgs.Empty);
                Assert.Equal(1L, TestDb.Sql(f, "select parent from urls where name = 'Beside'"));
            }
        }

        [Fact]
        public void TrayShowsAndResetsTheWindowAndExitSavesTheWindowAndClosesTheDatabase()
        {
            // Not in a using block: the form is closed through its menu and disposed at the end.
            StorURLForm f = TestDb.Open();
            f.Hide();
            // A double click on the tray icon shows the hidden window again.
            TestDb.Call(f, "trayIcon_MouseDoubleClick", null, new MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0));
            Assert.True(f.Visible);

            f.Location = new Point(-5000, -5000);
            // Opening the tray menu with the window off every screen makes Reset Window available;
            // clicking it brings the window back onto a working area.
            TestDb.Call(f, "trayRCMenu_Opened", null, EventArgs.Empty);
            ToolStripMenuItem reset = TestDb.Get<ToolStripMenuItem>(f, "resetWindowToolStripMenuItem");
            Assert.True(reset.Available);
            reset.PerformClick();
            Assert.Contains(Screen.AllScreens, s => s.WorkingArea.IntersectsWith(f.Bounds));

            TestDb.Get<SplitContainer>(f, "splitContainer1").SplitterDistance = 150;
            // Closing from the menu saves the splitter position and window size and sets the
            // connection to null.
            TestDb.Click(f, "closeStorURLToolStripMenuItem");
            StorURLSettings saved = Saved(f);
            Assert.Equal(150, saved.CategoryWidth);
            Assert.Equal(f.Width, saved.WindowWidth);
            Assert.Null(TestDb.Get<object>(f, "connection"));
            f.Dispose();
        }

        [Fact]
        public void HideOnStartupWaitsInTheTray()
        {
            string file = TestDb.NewFile();
            // A new profile made after NewFile, so the settings written below are the ones the
            // form reads.
            string home = TestDb.NewProfile();
            // The form's settings folder under the profile's config folder.
            string folder = Path.Combine(home, ".config", "LantaVia Software", "StorURL");
            Directory.CreateDirectory(folder);
            using (StreamWriter writer = new StreamWriter(Path.Combine(folder, "settings.xml")))
            {
                new XmlSerializer(typeof(StorURLSettings)).Serialize(writer, new StorURLSettings() { HideOnStartup = true, MinimizeToTray = true });
            }
            // Started is called directly, since Open would make a new profile without these
            // settings.
            using (StorURLForm f = TestDb.Started(new StorURLForm(new[] { "--database", file })))
            {
                // With HideOnStartup and MinimizeToTray the window hides itself after starting and
                // only the tray icon shows; the tray's Show item brings it back.
                Assert.True(TestDb.WaitFor(() => !f.Visible));
                Assert.True(TestDb.Get<NotifyIcon>(f, "trayIcon").Visible);
                TestDb.Click(f, "showStorURLToolStripMenuItem");
                Assert.True(f.Visible);
            }
        }
    }
}
