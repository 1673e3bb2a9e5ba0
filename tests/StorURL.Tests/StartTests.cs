/*
 * Drives StorURLForm through its start-up paths with the TestDb helpers: the first run with no
 * database, the --database argument, a password-protected file, the recent-files menu, the
 * category tree with its list and information pane, and a link dropped on the floating toolbar. A
 * modal dialog or message box is answered by handing TestDb a reply before the call that opens it.
 * Each form comes from TestDb.Open or TestDb.Started and is disposed at the end of its using
 * block. The drop test also runs a small HTTP server on a background thread, which the bookmark
 * worker fetches the dropped page from.
 */
using System;
using System.Data.SQLite;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace StorURL.Tests
{
    public class StartTests
    {
        /// <summary>
        /// Gives the first-column text of every row of the list, in display order.
        /// </summary>
        private static string[] Names(ListView lv)
        {
            return lv.Items.Cast<ListViewItem>().Select(i => i.Text).ToArray();
        }

        [Fact]
        public void FirstStartOffersToCreateTheDatabaseWhereGetDefaultDatabaseSays()
        {
            // Mono keeps the home folder it started with, so the default database goes there; a file
            // that is there already is put back afterwards.
            TestDb.NewProfile();
            // The path the prompt text and the window title are checked against: the Personal
            // folder, the user name and the .sudb extension.
            string expected = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Environment.UserName + ".sudb");
            string kept = expected + ".kept";
            // Moving a file that already exists aside lets the No run assert that nothing was
            // created and the Yes run start from an empty file.
            if (File.Exists(expected)) { File.Move(expected, kept); }
            try
            {
                // Answering No leaves the form running with no database, so the tree has no nodes.
                TestDb.AnswerMessage(DialogResult.No);
                using (StorURLForm f = TestDb.Started(new StorURLForm(new string[0])))
                {
                    Assert.False(File.Exists(expected));
                    Assert.Empty(TestDb.Get<TreeView>(f, "tvMain").Nodes);
                }

                string seen = null;
                // Answering Yes lets the form create the default database, which holds the Default
                // category with its sample bookmark; seen gets the message title and text.
                TestDb.AnswerMessage(DialogResult.Yes, s => seen = s);
                using (StorURLForm f = TestDb.Started(new StorURLForm(new string[0])))
                {
                    Assert.Contains(expected, seen);
                    Assert.Equal("StorURL - " + expected, f.Text);
                    TestDb.Select(f, "Default");
                    Assert.Equal(new[] { "LantaVia Software" }, Names(TestDb.Get<ListView>(f, "lvMain")));
                    // Closes the form's connection to the default database before the finally
                    // block deletes that file.
                    TestDb.Call(f, "CloseDatabase");
                }
            }
            finally
            {
                // Runs even when an assertion fails, so the user's own default database is put
                // back.
                File.Delete(expected);
                if (File.Exists(kept)) { File.Move(kept, expected); }
            }
        }

        [Fact]
        public void DatabaseArgumentOpensThatFileAndAddsItToRecent()
        {
            // NewFile builds the database in one profile and Open starts another, so the recent
            // list starts empty and this file becomes its first entry, with the path kept in the
            // Tag.
            string file = TestDb.NewFile();
            using (StorURLForm f = TestDb.Open(file))
            {
                Assert.Equal("StorURL - " + file, f.Text);
                // A new database shows four top nodes: its Default category and the three built-in
                // views.
                Assert.Equal(new[] { "Default", "Starred", "All Bookmarks", "Search Results" }, TestDb.Get<TreeView>(f, "tvMain").Nodes.Cast<TreeNode>().Select(n => n.Text));
                Assert.Equal(file, TestDb.Get<ToolStripMenuItem>(f, "recentToolStripMenuItem").DropDownItems[0].Tag);
            }
        }

        [Fact]
        public void PasswordProtectedDatabaseOpensOnlyWithItsPassword()
        {
            string file = TestDb.NewFile();
            using (SQLiteConnection c = new SQLiteConnection("Data Source=" + file))
            {
                c.Open();
                // The password option holds the SHA-256 hash of "secret", so the PasswordDialog
                // reply is checked against that hash.
                SQLiteCommand command = new SQLiteCommand("update database_options set value = @hash where option = 'password'", c);
                command.Parameters.Add(new SQLiteParameter("@hash", AESEncryption.sha256_hash("secret")));
                command.ExecuteNonQuery();
            }

            string seen = null;
            // Both replies are queued before Open because the password dialog and the message
            // after it are modal; a wrong password brings a message whose text contains "invalid".
            TestDb.OnForm<PasswordDialog>(d => { d.Password = "wrong"; d.DialogResult = DialogResult.OK; });
            TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
            using (StorURLForm f = TestDb.Open(file))
            {
                Assert.Contains("invalid", seen);
                // After the refusal db_loaded stays false and no category is loaded.
                Assert.False(TestDb.Get<bool>(f, "db_loaded"));
                Assert.Empty(TestDb.Get<TreeView>(f, "tvMain").Nodes);
            }

            // The second start answers with the right password and loads the file.
            TestDb.OnForm<PasswordDialog>(d => { d.Password = "secret"; d.DialogResult = DialogResult.OK; });
            using (StorURLForm f = TestDb.Open(file))
            {
                Assert.True(TestDb.Get<bool>(f, "db_loaded"));
                Assert.Equal("StorURL - " + file, f.Text);
            }
        }

        [Fact]
        public void RecentMenuReopensADatabaseAndClearListEmptiesIt()
        {
            string a = TestDb.NewFile(), b = TestDb.NewFile();
            using (StorURLForm f = TestDb.Open(a))
            {
                // Loading b while a is open puts b first and a second, newest first.
                TestDb.Call(f, "LoadDatabase", b);
                ToolStripMenuItem recent = TestDb.Get<ToolStripMenuItem>(f, "recentToolStripMenuItem");
                Assert.Equal(new object[] { b, a }, recent.DropDownItems.Cast<ToolStripItem>().Take(2).Select(i => i.Tag));

                // Clicking the second entry reopens a, as the window title shows.
                recent.DropDownItems[1].PerformClick();
                Assert.Equal("StorURL - " + a, f.Text);

                // Clear List is the last item; clicking it empties the menu and rewrites the
                // recent file without a.
                recent.DropDownItems.Cast<ToolStripItem>().Last(i => i.Text == "Clear List").PerformClick();
                Assert.Empty(recent.DropDownItems);
                Assert.DoesNotContain(a, File.ReadAllText(TestDb.Get<string>(f, "RecentFile")));
            }
        }

        [Fact]
        public void CategoriesStarredAndAllBookmarksListTheirBookmarksAndThePaneShowsTheSelectedOne()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Parent 1 is the Default category of a new database, as the next assertion shows.
                TestDb.Sql(f, "insert into categories (parent, name) values (1, 'News')");
                // last_insert_rowid() is the id of News, so Paper is filed under it and flagged as
                // starred.
                TestDb.Sql(f, "insert into urls (parent, name, url, description, tags, starred, username) values (last_insert_rowid(), 'Paper', 'http://paper.example/', 'Daily news', 'daily', 1, 'me')");
                // Reloads the tree so the rows inserted behind the form's back show.
                TestDb.Call(f, "LoadCategoryTree");
                ListView lv = TestDb.Get<ListView>(f, "lvMain");

                Assert.Equal("News", TestDb.Select(f, "Default").Nodes[0].Text);
                Assert.Equal(new[] { "LantaVia Software" }, Names(lv));
                TestDb.Select(f, "News");
                // The first four columns of the row: name, URL, an empty one, and the user name.
                Assert.Equal(new[] { "Paper", "http://paper.example/", "", "me" }, lv.Items[0].SubItems.Cast<ListViewItem.ListViewSubItem>().Take(4).Select(s => s.Text));
                TestDb.Select(f, "Starred");
                Assert.Equal(new[] { "Paper" }, Names(lv));
                TestDb.Select(f, "All Bookmarks");
                Assert.Equal(new[] { "LantaVia Software", "Paper" }, Names(lv));

                // Selecting the second row of All Bookmarks, Paper, fills the information pane and
                // the status count and enables Edit Properties.
                lv.Items[1].Selected = true;
                Assert.Equal(new[] { "Paper", "News", "http://paper.example/", "daily", "Daily news" }, new[] { "lSiteTitle", "lSiteCategory", "lSiteURL", "lSiteTags", "lSiteDescription" }.Select(l => TestDb.Get<Control>(f, l).Text));
                Assert.True(TestDb.Get<Label>(f, "lStarred").Visible);
                Assert.StartsWith("me", TestDb.Get<Label>(f, "lSiteCredentials").Text);
                Assert.Equal("1 of 2 items selected", TestDb.Get<ToolStripStatusLabel>(f, "lItemCount").Text);
                Assert.True(TestDb.Get<ToolStripMenuItem>(f, "editPropertiesToolStripMenuItem").Enabled);

                // With nothing selected the pane is cleared and Edit Properties is disabled again.
                lv.Items[1].Selected = false;
                Assert.Equal("", TestDb.Get<Label>(f, "lSiteTitle").Text);
                Assert.False(TestDb.Get<ToolStripMenuItem>(f, "editPropertiesToolStripMenuItem").Enabled);
            }
        }

        [Fact]
        public void LinkDroppedOnTheFloatingToolbarIsAddedToUnsortedBookmarks()
        {
            HttpListener server = new HttpListener();
            // A random port in 20000–39999 for the page server.
            int port = new Random().Next(20000, 40000);
            server.Prefixes.Add("http://127.0.0.1:" + port + "/");
            server.Start();
            // Starts signalled, so the first request is answered at once; Reset later holds the
            // second reply back.
            ManualResetEvent answer = new ManualResetEvent(true);
            new Thread(() =>
            {
                // Serves exactly two requests, one for each drop, each with a title and a
                // description meta tag.
                for (int i = 0; i < 2; i++)
                {
                    HttpListenerContext c = server.GetContext();
                    answer.WaitOne();
                    byte[] page = Encoding.UTF8.GetBytes("<html><head><title>Dropped Page</title><meta name=\"description\" content=\"About it\"></head></html>");
                    c.Response.OutputStream.Write(page, 0, page.Length);
                    c.Response.Close();
                }
            }) { IsBackground = true }.Start();

            using (StorURLForm f = TestDb.Open())
            {
                FloatingToolbar toolbar = TestDb.Get<FloatingToolbar>(f, "floatingToolbar");
                DataObject data = new DataObject("Text", "http://127.0.0.1:" + port + "/page");
                // Calls the drop handler directly, with the URL as the dragged text.
                TestDb.Call(toolbar, "bBookmarks_DragDrop", toolbar, new DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None));

                TreeNodeCollection nodes = TestDb.Get<TreeView>(f, "tvMain").Nodes;
                // Index Count - 4 is the node just before the last three, where the test expects
                // the new Unsorted Bookmarks category.
                Assert.Equal("Unsorted Bookmarks", nodes[nodes.Count - 4].Text);
                // The page is fetched off the UI thread, so WaitFor pumps messages until the row
                // holds the title and description taken from the page.
                Assert.True(TestDb.WaitFor(() => (long)TestDb.Sql(f, "select count(*) from urls u join categories c on u.parent = c.id where c.name = 'Unsorted Bookmarks' and u.name = 'Dropped Page' and u.description = 'About it'") == 1));

                // The worker's row is its own, not part of what the window's connection does
                // meanwhile: here a transaction, opened while the page loads, then rolled back.
                answer.Reset();
                // The server thread now blocks before replying, so this drop's worker is still
                // waiting when the transaction below begins.
                TestDb.Call(toolbar, "bBookmarks_DragDrop", toolbar, new DragEventArgs(new DataObject("Text", "http://127.0.0.1:" + port + "/again"), 0, 0, 0, DragDropEffects.All, DragDropEffects.None));
                SQLiteConnection connection = TestDb.Get<SQLiteConnection>(f, "connection");
                SQLiteTransaction transaction = connection.BeginTransaction(System.Data.IsolationLevel.ReadCommitted);
                // Releases the reply only after the transaction is open.
                answer.Set();
                using (SQLiteConnection other = new SQLiteConnection(connection.ConnectionString))
                {
                    other.Open();
                    // A second connection sees both rows while the transaction is still open.
                    Assert.True(TestDb.WaitFor(() => (long)new SQLiteCommand("select count(*) from urls where name = 'Dropped Page'", other).ExecuteScalar() == 2));
                }
                transaction.Rollback();
                // The rollback leaves the count at 2, so the second row was not written inside
                // that transaction.
                Assert.Equal(2L, TestDb.Sql(f, "select count(*) from urls where name = 'Dropped Page'"));
            }
            // Closes the listener after the form is disposed.
            server.Close();
        }
    }
}
