/*
 * Drives the main form through its import, export, backup and stylesheet menu commands against a
 * test database, then checks what lands in the urls and categories tables, in the category tree
 * and on disk. Most tests write an input file under the HOME folder with Temp, queue answers for
 * the dialogs the command will show, and click the menu item. Import then waits for the status bar
 * to report completion and takes the tree's selected node as the new import category. Dump turns
 * that category into one compact string, so a single assertion checks folders, bookmarks and their
 * nesting together.
 */
using System;
using System.Data.SQLite;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using ICSharpCode.SharpZipLib.Zip;
using Xunit;

namespace StorURL.Tests
{
    public class ImportExportTests
    {
        /// <summary>
        /// Import polls this label and also uses its text as the assertion message.
        /// </summary>
        private static string Status(StorURLForm f)
        {
            return TestDb.Get<ToolStripStatusLabel>(f, "lStatusText").Text;
        }

        /// <summary>
        /// Answers the file dialog with the file (unless null), clicks the menu item and waits for
        /// the import; gives the new import category.
        /// </summary>
        private static TreeNode Import(StorURLForm f, string item, string file)
        {
            // A null file skips the dialog answer, for commands that ask for a folder or
            // credentials through their own windows instead.
            if (file != null) { TestDb.AnswerFileDialog(file); }
            TestDb.Click(f, item);
            // Passing the status text as the failure message means a timed-out wait shows what the
            // import last reported, not just false.
            Assert.True(TestDb.WaitFor(() => Status(f).EndsWith("completed!")), Status(f));
            // Assumes the form selects the new import category once the import completes.
            return TestDb.Get<TreeView>(f, "tvMain").SelectedNode;
        }

        /// <summary>
        /// A category's bookmarks from the database, in [], then its subcategories in {}.
        /// </summary>
        private static string Dump(StorURLForm f, TreeNode n)
        {
            // The ordered subquery makes group_concat list names comma-separated in name order; an
            // empty category must read as [], as the expected strings show.
            string bookmarks = TestDb.Sql(f, "select group_concat(name, ',') from (select name from urls where parent = @0 order by name)", n.Tag).ToString();
            // Children are sorted ordinally by their tree text and dumped recursively, so the
            // order inserted doesn't matter. Siblings are joined by single spaces, which stays
            // unambiguous because each name is followed by its [ ] block, as with 'Speed
            // Dial[Dial]'.
            string subs = String.Join(" ", n.Nodes.Cast<TreeNode>().OrderBy(c => c.Text, StringComparer.Ordinal).Select(c => c.Text + Dump(f, c)));
            // Braces appear only when there are subcategories: a leaf gives [One,Two], and a
            // category with one child gives []{Child[X]}.
            return "[" + bookmarks + "]" + (subs == "" ? "" : "{" + subs + "}");
        }

        /// <summary>
        /// Resolves the name under HOME and creates any folders in a relative name such as
        /// opera/Bookmarks. With no text, only the path is returned, and the command under test or
        /// the test creates the file.
        /// </summary>
        private static string Temp(string name, string text = null)
        {
            string file = Path.Combine(Environment.GetEnvironmentVariable("HOME"), name);
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            if (text != null) { File.WriteAllText(file, text); }
            return file;
        }

        [Fact]
        public void FirefoxPlacesFileImportsFoldersAndBookmarksButNotTags()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Only the path is made here; CreateFile then creates an empty SQLite database at
                // it.
                string places = Temp("places.sqlite");
                SQLiteConnection.CreateFile(places);
                using (SQLiteConnection c = new SQLiteConnection("Data Source=" + places))
                {
                    c.Open();
                    // Builds a minimal places database: root, a menu folder and a tags folder, a
                    // bookmark and a subfolder in the menu, an untitled bookmark in the subfolder,
                    // and a tag folder holding a second reference to place 1. Type 2 rows act as
                    // folders; type 1 rows are bookmarks whose fk points into moz_places.
                    new SQLiteCommand("create table moz_places (id integer primary key, url text);" +
                        "create table moz_bookmarks (id integer primary key, type integer, fk integer, parent integer, position integer, title text, dateAdded integer, guid text);" +
                        "insert into moz_places values (1, 'https://mozilla.example/'), (2, 'https://news.example/');" +
                        "insert into moz_bookmarks values (1, 2, null, 0, 0, '', 0, 'root________'), (2, 2, null, 1, 0, 'menu', 0, 'menu________'), (3, 2, null, 1, 1, 'tags', 0, 'tags________')," +
                        "(4, 1, 1, 2, 0, 'Mozilla', 1600000000000000, 'a'), (5, 2, null, 2, 1, 'Daily', 0, 'b'), (6, 1, 2, 5, 0, null, 0, 'c'), (7, 2, null, 3, 0, 'atag', 0, 'd'), (8, 1, 1, 7, 0, null, 0, 'e');", c).ExecuteNonQuery();
                }

                // The importer sits in a submenu, so clicking the parent item must first open its
                // drop-down.
                TestDb.Click(f, "firefoxToolStripMenuItem");
                Assert.True(TestDb.Get<ToolStripMenuItem>(f, "firefoxToolStripMenuItem").DropDown.Visible);
                TreeNode n = Import(f, "importFirefoxPlacesFileToolStripMenuItem", places);
                // The tags branch and its bookmark are left out, and the untitled bookmark is
                // named after its address.
                Assert.Equal("[]{menu[Mozilla]{Daily[https://news.example/]}}", Dump(f, n));
                // Checks that dateAdded was converted into the stored date text rather than copied
                // as a raw number.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where name = 'Mozilla' and date_added like '2020-09-1%'"));
                // A successful import remembers the file's folder in the settings.
                Assert.Equal(Path.GetDirectoryName(places), TestDb.Get<StorURLSettings>(f, "AppSettings").FirefoxImportPath);
            }
        }

        [Fact]
        public void AFileOfAnotherKindIsReportedAndLeavesNothingBehind()
        {
            using (StorURLForm f = TestDb.Open())
            {
                string text = Temp("notes.html", "<html><body>not bookmarks</body></html>");
                TestDb.Get<StorURLSettings>(f, "AppSettings").ChromeImportPath = Path.GetDirectoryName(text);
                // Each of these five commands gets the same HTML page, which isn't a bookmark file
                // of its kind, and each must report through a message box that nothing was
                // imported.
                foreach (string item in new[] { "importFirefoxPlacesFileToolStripMenuItem", "netscapeBookmarksFileToolStripMenuItem", "importPrevStorURL1", "importChromeBookmarkFileToolStripMenuItem", "firefoxJSONFileToolStripMenuItem" })
                {
                    string seen = null;
                    TestDb.AnswerFileDialog(text);
                    TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                    TestDb.Click(f, item);
                    // The item name is the failure message, so a timeout names the command that
                    // didn't report.
                    Assert.True(TestDb.WaitFor(() => seen != null), item);
                    Assert.Contains("Nothing was imported", seen);
                }
                // No failed import may leave a category row or a tree node behind.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from categories"));
                Assert.Equal(3 + 1, TestDb.Get<TreeView>(f, "tvMain").Nodes.Count);

                // An import started while another still reads its files waits for it, so its
                // failure takes nothing of the other's with it.
                string slow = Temp("ie/Slow.url");
                // mkfifo puts a named pipe where a shortcut file would be, so the folder import
                // blocks on reading it until something writes to the pipe.
                Process.Start("mkfifo", slow).WaitForExit();
                TestDb.OnForm<ImportIEWindow>(d => { d.FolderPath = Path.GetDirectoryName(slow); d.DialogResult = DialogResult.OK; });
                TestDb.Click(f, "importIEFavoritesToolStripMenuItem");
                string failed = null;
                TestDb.AnswerFileDialog(text);
                TestDb.AnswerMessage(DialogResult.OK, s => failed = s);
                // Started while the folder import is still blocked; this import gets the
                // non-bookmark page and will fail.
                TestDb.Click(f, "importChromeBookmarkFileToolStripMenuItem");
                // Gives the second import time to run; the result of this wait is not asserted.
                TestDb.WaitFor(() => failed != null, 2);
                // Copying a shortcut into the pipe unblocks the first import. The arguments string
                // is split on spaces, so neither path may contain one.
                Process.Start("cp", Temp("Slow.txt", "[InternetShortcut]\r\nURL=https://slow.example/\r\n") + " " + slow).WaitForExit();
                Assert.True(TestDb.WaitFor(() => failed != null));
                // The blocked import still keeps its bookmark and its category after the other
                // import failed, leaving two categories in all.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls u join categories c on u.parent = c.id where u.name = 'Slow' and c.name like 'Import: Internet Explorer%'"));
                Assert.Equal(2L, TestDb.Sql(f, "select count(*) from categories"));
            }
        }

        [Fact]
        public void OperaBookmarkFileImportsItsRootsAndCustomRoots()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Besides the usual roots, custom_root holds one more named folder. The empty
                // Other folder must still become a category.
                string file = Temp("opera/Bookmarks", "{\"roots\": {" +
                    "\"bookmark_bar\": {\"type\": \"folder\", \"name\": \"Bar\", \"children\": [{\"type\": \"url\", \"name\": \"Opera\", \"url\": \"https://opera.example/\", \"date_added\": \"13245000000000000\"}," +
                    "{\"type\": \"folder\", \"name\": \"Tools\", \"children\": [{\"type\": \"url\", \"name\": \"Search\", \"url\": \"https://search.example/\"}]}]}," +
                    "\"custom_root\": {\"speedDial\": {\"type\": \"folder\", \"name\": \"Speed Dial\", \"children\": [{\"type\": \"url\", \"name\": \"Dial\", \"url\": \"https://dial.example/\"}]}}," +
                    "\"other\": {\"type\": \"folder\", \"name\": \"Other\", \"children\": []}}}");
                TreeNode n = Import(f, "operaBookmarkFileToolStripMenuItem", file);
                // Root folders take their name fields (Bar, Other), and the custom root becomes
                // their sibling.
                Assert.Equal("[]{Bar[Opera]{Tools[Search]} Other[] Speed Dial[Dial]}", Dump(f, n));
                Assert.Equal(Path.GetDirectoryName(file), TestDb.Get<StorURLSettings>(f, "AppSettings").OperaImportPath);
            }
        }

        [Fact]
        public void BookmarksHtmlFileImportsFoldersDescriptionsAndDates()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Covers an entity in a folder name and in an address, a DD description after its
                // link, nested DL lists, and a lower-case anchor at the top level.
                string file = Temp("bookmarks.html", "<!DOCTYPE NETSCAPE-Bookmark-file-1>\n<TITLE>Bookmarks</TITLE>\n<DL><p>\n" +
                    "<DT><H3 ADD_DATE=\"1\">Read &amp; Write</H3>\n<DL><p>\n<DT><A HREF=\"https://a.example/?x=1&amp;y=2\" ADD_DATE=\"1600000000\">Article</A>\n<DD>About it\n" +
                    "<DT><H3>Deeper</H3>\n<DL><p>\n<DT><A HREF=\"https://b.example/\">Deep</A>\n</DL><p>\n</DL><p>\n<DT><a href=\"https://top.example/\">Top</a>\n</DL><p>\n");
                TreeNode n = Import(f, "netscapeBookmarksFileToolStripMenuItem", file);
                // The top-level link lands in the import category itself, and &amp; is decoded in
                // the folder name.
                Assert.Equal("[Top]{Read & Write[Article]{Deeper[Deep]}}", Dump(f, n));
                // The address is entity-decoded, the DD text becomes the description, and ADD_DATE
                // becomes the date.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where url = 'https://a.example/?x=1&y=2' and description = 'About it' and date_added like '2020-09-1%'"));
            }
        }

        [Fact]
        public void ExportedBookmarksHtmlHoldsTheCategoryOrTheWholeDatabaseAndImportsBack()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Sub goes under category 1. Its bookmark attaches through last_insert_rowid(),
                // and it carries markup in its name and a newline in its description.
                TestDb.Sql(f, "insert into categories (parent, name) values (1, 'Sub')");
                TestDb.Sql(f, "insert into urls (parent, name, url, description, date_added) values (last_insert_rowid(), 'Inner <b>', 'https://inner.example/?a=1&b=2', 'Two' || char(10) || 'lines', '2020-01-02 03:04:05')");
                // Parent 0 makes Other a second top-level category, which should appear only in
                // the whole-database export.
                TestDb.Sql(f, "insert into categories (parent, name) values (0, 'Other')");
                TestDb.Sql(f, "insert into urls (parent, name, url) values (last_insert_rowid(), 'Elsewhere', 'https://else.example/')");
                // Reloads the tree so the categories inserted by SQL appear in it.
                TestDb.Call(f, "LoadCategoryTree");

                string category = Temp("category.html"), all = Temp("all.html");
                TestDb.Select(f, "Default");
                TestDb.AnswerFileDialog(category);
                TestDb.Click(f, "exportCategoryToolStripMenuItem");
                // The category export must escape markup in names and hold only the selected
                // category's bookmarks.
                Assert.Contains("Inner &lt;b&gt;", File.ReadAllText(category));
                Assert.DoesNotContain("Elsewhere", File.ReadAllText(category));

                TestDb.AnswerFileDialog(all);
                TestDb.Click(f, "exportDatabaseToolStripMenuItem");
                // The whole-database export is fed back through the HTML importer to check the
                // round trip.
                TreeNode n = Import(f, "netscapeBookmarksFileToolStripMenuItem", all);
                Assert.Equal("[]{Default[LantaVia Software]{Sub[Inner <b>]} Other[Elsewhere]}", Dump(f, n));
                // Sub was the second category row, so parent <> 2 skips the original bookmark and
                // counts only the re-imported copy. The newline and the date must both survive.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where parent <> 2 and url = 'https://inner.example/?a=1&b=2' and description = 'Two' || char(10) || 'lines' and date_added like '2020-01-02%'"));
            }
        }

        [Fact]
        public void EarlierUdbDatabasesImportInBothFormats()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // The first format is name|url|description per line, where the description may be
                // absent. A line without a separator is not imported.
                string v1 = Temp("old/links.udb", "One|http://one.example/|First\nTwo|http://two.example/\nno bookmark here\n");
                TreeNode n = Import(f, "importPrevStorURL1", v1);
                // These bookmarks go straight into the import category, with no subcategories.
                Assert.Equal("[One,Two]", Dump(f, n));

                // The second format uses '#' comment lines, '+' and '-' category lines with
                // backslash paths, and '=' bookmark lines ending in a category path. Per the
                // expected dump, the duplicate +Work makes one category and the '=' line without a
                // path is not imported.
                string v2 = Temp("old/sitedb.udb", "# sites\n+Work\n+Work\\Projects\n-Fun|x\n=Project|http://p.example/|The project|0|Work\\Projects\n=Game|http://g.example/|A game|0|Fun\n=Loose|http://l.example/\n");
                n = Import(f, "importPrevStorURL1", v2);
                Assert.Equal("[]{Fun[Game] Work[]{Projects[Project]}}", Dump(f, n));
                // The fields of an '=' line map to name, address and description.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where name = 'Project' and url = 'http://p.example/' and description = 'The project'"));
            }
        }

        [Fact]
        public void ProfileFolderImportsCategoryFoldersAndSiteFiles()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // A file at the profile root that must not become a bookmark. Site files hold
                // colon-prefixed name, address and description lines, and the description
                // continues on the following lines.
                Temp("profile/html.css", "body { }");
                Temp("profile/Work/News/Daily", ":Daily\n:http://daily.example/\n:The news\nevery day\n");
                Temp("profile/Fun/Comics", ":Comics\n:http://comics.example/\n:\n");
                // A file without colon lines is not imported.
                Temp("profile/Fun/notes", "no site\n");

                string seen = null;
                // Temp creates only the parent folder, so this path doesn't exist and the import
                // must report it.
                TestDb.OnForm<ImportIEWindow>(d => { d.FolderPath = Temp("missing"); d.DialogResult = DialogResult.OK; });
                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                TestDb.Click(f, "importPrevStorURL25");
                Assert.Contains("does not exist", seen);

                TestDb.OnForm<ImportIEWindow>(d => { d.FolderPath = Temp("profile"); d.DialogResult = DialogResult.OK; });
                TreeNode n = Import(f, "importPrevStorURL25", null);
                Assert.Equal("[]{Fun[Comics] Work[]{News[Daily]}}", Dump(f, n));
                // Continuation lines are joined to the description with the platform newline.
                Assert.Equal("The news" + Environment.NewLine + "every day", TestDb.Sql(f, "select description from urls where name = 'Daily'"));
            }
        }

        [Fact]
        public void StorURLXmlExportImportsBackIntoAnotherDatabase()
        {
            string xml;
            using (StorURLForm f = TestDb.Open())
            {
                // Setting tags, starred and an ampersand on every bookmark makes the round trip
                // check these fields and XML escaping.
                TestDb.Sql(f, "update urls set tags = 'tag1', starred = 1, description = 'A & B'");
                xml = Temp("export.suxdb");
                TestDb.AnswerFileDialog(xml);
                TestDb.Click(f, "toStorURLXMLToolStripMenuItem");
            }
            // The file is read after the first form is disposed, and a second form then imports
            // it.
            Assert.StartsWith("<StorURL>", File.ReadAllText(xml));

            using (StorURLForm f = TestDb.Open())
            {
                TreeNode n = Import(f, "importStorURL3", xml);
                Assert.Equal("[]{Default[LantaVia Software]}", Dump(f, n));
                // Default is category 1 and already holds a bookmark, so parent <> 1 counts only
                // the imported copy.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where parent <> 1 and tags = 'tag1' and starred = 1 and description = 'A & B'"));
            }
        }

        /// <summary>
        /// Types the user name into the input box and the password into the password dialog.
        /// </summary>
        private static void AnswerCredentials(string user, string password)
        {
            // The input box is recognised as a plain Form, not a subclass, that holds a text box.
            // The name goes into its first text box, and its accept button submits it.
            TestDb.OnForm(x => x.GetType() == typeof(Form) && x.Controls.OfType<TextBox>().Any(), d =>
            {
                d.Controls.OfType<TextBox>().First().Text = user;
                ((Button)d.AcceptButton).PerformClick();
            });
            TestDb.OnForm<PasswordDialog>(d => { d.Password = password; d.DialogResult = DialogResult.OK; });
        }

        [Fact]
        public void StorURLOnlineImportsTheAccountsRowsAndReportsAWrongPassword()
        {
            TestDb.NewProfile();
            // The stub's accounts file holds a tab-separated name and password. Each account's
            // bookmark file holds rows of name, address, description and backslash category path,
            // where [][] marks a line break, as the last assertion shows.
            string data = Temp("stub/accounts.txt", "alice\tsecret\n");
            Temp("stub/bookmarks/alice.txt", "Stub Site\thttp://stub.example/\tfrom[][]the stub\tNews\\Tech\nSecond\thttp://second.example/\t\t\n");
            // The try/finally stops the stub process even when an assertion fails.
            Process stub = TestDb.StartStub(Path.GetDirectoryName(data));
            try
            {
                using (StorURLForm f = TestDb.Open())
                {
                    string seen = null;
                    AnswerCredentials("alice", "wrong");
                    // The wrong-password message is answered No, ending this attempt before the
                    // correct one.
                    TestDb.AnswerMessage(DialogResult.No, s => seen = s);
                    TestDb.Click(f, "importStorURLOnlineSupplyCredentialsToolStripMenuItem");
                    Assert.Contains("wrong", seen);

                    AnswerCredentials("alice", "secret");
                    TreeNode n = Import(f, "importStorURLOnlineSupplyCredentialsToolStripMenuItem", null);
                    // A row with an empty category lands in the import category, and the others
                    // land in their backslash paths.
                    Assert.Equal("[Second]{News[]{Tech[Stub Site]}}", Dump(f, n));
                    Assert.Equal("from" + Environment.NewLine + "the stub", TestDb.Sql(f, "select description from urls where name = 'Stub Site'"));
                }
            }
            finally
            {
                TestDb.StopStub(stub);
            }
        }

        [Fact]
        public void StorURLOnlineExportedFileImportsItsRows()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Rows end with CRLF here, and a description uses [][] as in the online data.
                string file = Temp("online.txt", "One\thttp://one.example/\ta[][]b\tWork\r\nTwo\thttp://two.example/\t\tPlay\r\n");
                TreeNode n = Import(f, "importStorURLOnlineExportedFileToolStripMenuItem", file);
                Assert.Equal("[]{Play[Two] Work[One]}", Dump(f, n));
            }
        }

        [Fact]
        public void GeneratedHtmlUsesTheProfileStylesheetAndItsClasses()
        {
            using (StorURLForm f = TestDb.Open())
            {
                string css = Path.Combine(TestDb.Get<string>(f, "ProfileFolder"), "storurl.css");
                // Deleting the file first shows that opening the stylesheet editor creates it; the
                // editor is closed as soon as it appears.
                File.Delete(css);
                TestDb.OnForm<StylesheetEditor>(d => d.Close());
                TestDb.Click(f, "stylesheetToolStripMenuItem");
                Assert.True(File.Exists(css));
                // This replacement content must then be embedded in the generated page.
                File.WriteAllText(css, ".bookmark_title { color: red; }");

                string page = Temp("page.html"), seen = null;
                TestDb.AnswerFileDialog(page);
                TestDb.Click(f, "htmlEntireDatabaseToolStripMenuItem");
                string html = File.ReadAllText(page);
                Assert.Contains(".bookmark_title { color: red; }", html);
                // The category row and the bookmark cell must carry the class names the stylesheet
                // can target.
                Assert.Contains("<td class=\"category\" colspan=\"3\">Default</td>", html);
                Assert.Contains("<td class=\"bookmark_title\"><a href=\"https://www.lantavia-software.example\">LantaVia Software</a></td>", html);

                // With Starred selected, exporting the selected category is refused with a
                // message.
                TestDb.Select(f, "Starred");
                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                TestDb.Click(f, "htmlSelectedCategoryToolStripMenuItem");
                Assert.Contains("Select a category", seen);
            }
        }

        [Fact]
        public void BackupZipsTheDatabaseAndRemembersTheFolder()
        {
            using (StorURLForm f = TestDb.Open())
            {
                string zip = Temp("backups/db.zip");
                TestDb.AnswerFileDialog(zip);
                TestDb.Click(f, "backupDatabaseToolStripMenuItem");
                using (ZipFile z = new ZipFile(zip))
                {
                    // The archive's first entry is named after the database file, and its
                    // uncompressed Size must equal the file's length.
                    Assert.Equal("test.sudb", z[0].Name);
                    Assert.Equal(new FileInfo(TestDb.Get<string>(f, "db_file")).Length, z[0].Size);
                }
                // The folder of the chosen archive path is remembered as BackupPath.
                Assert.Equal(Path.GetDirectoryName(zip), TestDb.Get<StorURLSettings>(f, "AppSettings").BackupPath);
            }
        }

        [Fact]
        public void ChromeAndInternetExplorerImportsStillWork()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // These root folders have no name fields, so the importer's own titles are
                // expected. The synced root holds a nested empty folder.
                string chrome = Temp("chrome/Bookmarks", "{\"roots\": {\"bookmark_bar\": {\"children\": [{\"type\": \"url\", \"name\": \"Chromium\", \"url\": \"https://c.example/\"}]}," +
                    "\"other\": {\"children\": []}, \"synced\": {\"children\": [{\"type\": \"folder\", \"name\": \"Phone\", \"children\": []}]}}}");
                // A message-box answer is queued before this import.
                TestDb.AnswerMessage(DialogResult.OK);
                Assert.Equal("[]{Bookmark Bar[Chromium] Other[] Synced[]{Phone[]}}", Dump(f, Import(f, "importChromeBookmarkFileToolStripMenuItem", chrome)));

                // A subfolder of the favorites folder becomes a subcategory, and a top-level
                // shortcut lands in the import category.
                Temp("ie/Links/Linked.url", "[InternetShortcut]\r\nURL=https://linked.example/\r\n");
                Temp("ie/Example.url", "[InternetShortcut]\r\nURL=https://ie.example/\r\n");
                TestDb.OnForm<ImportIEWindow>(d => { d.FolderPath = Temp("ie"); d.DialogResult = DialogResult.OK; });
                Assert.Equal("[Example]{Links[Linked]}", Dump(f, Import(f, "importIEFavoritesToolStripMenuItem", null)));
            }
        }
    }
}
