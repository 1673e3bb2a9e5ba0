using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Xunit;

namespace StorURL.Tests
{
    public class DatabaseTests
    {
        /// <summary>
        /// Decrypts bookmark 1's stored password with the given key and the form's Salt, so a test
        /// can tell which key the row is encrypted under.
        /// </summary>
        private static string Decrypt(StorURLForm f, string password)
        {
            return AESEncryption.Decrypt((string)TestDb.Sql(f, "select password from urls where id = 1"), password, TestDb.Get<string>(f, "Salt"), "sha256", 2, "StorURLInitialVe", 256);
        }

        [Fact]
        public void NewDatabaseMakesTheNamedFileWithItsTablesAndOpensIt()
        {
            // The file sits in a fresh profile folder and doesn't exist yet; the file dialog is
            // answered with this path.
            string file = Path.Combine(TestDb.NewProfile(), "new.sudb");
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.AnswerFileDialog(file);
                TestDb.Click(f, "newDatabaseToolStripMenuItem");
                Assert.Equal("StorURL - " + file, f.Text);
                // All four tables exist, the Default category holds the starter bookmark, and the
                // password option stores the SHA-256 hash of the empty string, which is what a
                // database without a password holds.
                Assert.Equal(4L, TestDb.Sql(f, "select count(*) from sqlite_master where type = 'table' and name in ('categories', 'urls', 'search_results', 'database_options')"));
                Assert.Equal("LantaVia Software", TestDb.Sql(f, "select u.name from urls u join categories c on u.parent = c.id where c.name = 'Default'"));
                Assert.Equal(AESEncryption.sha256_hash(""), TestDb.Sql(f, "select value from database_options where option = 'password'"));
            }
        }

        [Fact]
        public void OpenDatabaseLoadsTheChosenFileAndCloseDatabaseEmptiesTheWindow()
        {
            string other = TestDb.NewFile();
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.AnswerFileDialog(other);
                TestDb.Click(f, "openDatabaseToolStripMenuItem");
                Assert.Equal("StorURL - " + other, f.Text);

                // Closing empties the tree and the list and turns off commands that need an open
                // database, such as import and find.
                TestDb.Click(f, "closeDatabaseToolStripMenuItem");
                Assert.Equal("StorURL", f.Text);
                Assert.Empty(TestDb.Get<TreeView>(f, "tvMain").Nodes);
                Assert.Empty(TestDb.Get<ListView>(f, "lvMain").Items);
                Assert.False(TestDb.Get<ToolStripMenuItem>(f, "importToolStripMenuItem").Enabled);
                Assert.False(TestDb.Get<ToolStripMenuItem>(f, "findToolStripMenuItem").Enabled);
            }
        }

        [Fact]
        public void SetAsDefaultDatabaseIsWhatTheNextStartOpens()
        {
            string file = TestDb.NewFile();
            using (StorURLForm f = TestDb.Open(file))
            {
                // Yes answers the confirmation prompt that this command shows.
                TestDb.AnswerMessage(DialogResult.Yes);
                TestDb.Click(f, "setAsDefaultDatabaseToolStripMenuItem");
            }
            // A second form started with no arguments is expected to open the chosen default file;
            // the first form is disposed before it starts.
            using (StorURLForm f = TestDb.Started(new StorURLForm(new string[0])))
            {
                Assert.Equal("StorURL - " + file, f.Text);
            }
        }

        [Fact]
        public void DatabasePasswordIsStoredAsItsHashAndTheCredentialsAreEncryptedAgain()
        {
            using (StorURLForm f = TestDb.Open())
            {
                // Bookmark 1 gets credentials encrypted under the form's current
                // ApplicationPassword, so the password changes below must carry them over.
                TestDb.Sql(f, "update urls set username = 'me', password = @0 where id = 1", AESEncryption.Encrypt("pw", TestDb.Get<string>(f, "ApplicationPassword"), TestDb.Get<string>(f, "Salt"), "sha256", 2, "StorURLInitialVe", 256));
                // The password is set and then removed, so the removal path runs from a state
                // where a password exists. After each change the option holds the hash of the new
                // password, and the bookmark's password decrypts with that hash as its key.
                foreach (string password in new[] { "secret", "" })
                {
                    string seen = null;
                    TestDb.OnForm<PasswordDialog>(d => { d.Password = password; d.DialogResult = DialogResult.OK; });
                    TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                    TestDb.Click(f, "setDatabasePasswordToolStripMenuItem");

                    string hash = AESEncryption.sha256_hash(password);
                    Assert.Contains((password == "") ? "removed" : "has been set", seen);
                    Assert.Equal(hash, TestDb.Sql(f, "select value from database_options where option = 'password'"));
                    Assert.Equal("pw", Decrypt(f, hash));
                }
            }
        }

        [Fact]
        public void DatabaseEditorSavesEditedCellsBackToTheTables()
        {
            using (StorURLForm f = TestDb.Open())
            {
                TestDb.OnForm<DatabaseEditor>(d =>
                {
                    // Editing row 0's name cell and saving must write categories row 1 and also
                    // refresh the tree's first node.
                    DataGridView grid = TestDb.Get<DataGridView>(d, "dgvCategories");
                    grid.Rows[0].Cells["name"].Value = "Renamed";
                    TestDb.Get<ToolStripButton>(d, "bSave").PerformClick();
                });
                TestDb.Click(f, "databaseEditorToolStripMenuItem");
                Assert.Equal("Renamed", TestDb.Sql(f, "select name from categories where id = 1"));
                Assert.Equal("Renamed", TestDb.Get<TreeView>(f, "tvMain").Nodes[0].Text);
            }
        }

        [Fact]
        public void ViewHelpOpensTheHelpBrowserOnAPageWhoseContentsLinksHaveTheirSections()
        {
            // Each link in the help page's contents list, such as href="index.html#start", needs a
            // matching name="start" anchor on the same page; this is checked from the file alone,
            // before any form opens.
            string page = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Help", "index.html"));
            string contents = Regex.Match(page, "<ul id=\"contents\">(.*?)</ul>", RegexOptions.Singleline).Groups[1].Value;
            foreach (Match link in Regex.Matches(contents, "href=\"index.html#(\\w+)\""))
            {
                Assert.Contains("name=\"" + link.Groups[1].Value + "\"", page);
            }

            using (StorURLForm f = TestDb.Open())
            {
                TestDb.Click(f, "viewHelpToolStripMenuItem");
                // The form keeps the help window in its help field, and the window is closed by
                // hand so it doesn't outlive the test.
                HelpBrowser help = TestDb.Get<HelpBrowser>(f, "help");
                Assert.True(help.Visible);
                help.Close();
            }
        }

        [Fact]
        public void AboutShowsTheNameAndVersion()
        {
            using (StorURLForm f = TestDb.Open())
            {
                string seen = null;
                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                TestDb.Click(f, "aboutToolStripMenuItem");
                // The version is read from the form's assembly, so the expected text follows
                // whatever version was built.
                Assert.StartsWith("About StorURL: StorURL" + Environment.NewLine + "Version " + typeof(StorURLForm).Assembly.GetName().Version, seen);
            }
        }

        [Fact]
        public void CheckForUpdatesAsksTheServiceAndSaysWhenItIsDown()
        {
            string data = TestDb.NewProfile();
            File.WriteAllText(Path.Combine(data, "versions.txt"), "1 = 99.0.0.0\n");
            using (StorURLForm f = TestDb.Open())
            {
                string seen = null;
                Process stub = TestDb.StartStub(data);
                try
                {
                    TestDb.AnswerMessage(DialogResult.No, s => seen = s);
                    TestDb.Click(f, "checkForUpdatesToolStripMenuItem");
                    Assert.Contains("to 99.0.0.0", seen);
                }
                finally
                {
                    TestDb.StopStub(stub);
                }

                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                // DefaultWebProxy is process-wide, so it is pointed at loopback port 1 only for
                // this one click and reset right after; the expected result is the message that
                // the check could not be made.
                System.Net.WebRequest.DefaultWebProxy = new System.Net.WebProxy("127.0.0.1", 1);
                TestDb.Click(f, "checkForUpdatesToolStripMenuItem");
                System.Net.WebRequest.DefaultWebProxy = null;
                Assert.StartsWith("Unable to check for updates", seen);

                // An answer that is no JSON, such as a proxy's login page, is reported too.
                System.Net.HttpListener page = new System.Net.HttpListener();
                // This listener plays a proxy that answers with an HTML page instead of JSON;
                // BeginGetContext serves only the one request the click makes.
                int port = new Random().Next(20000, 40000);
                page.Prefixes.Add("http://*:" + port + "/");
                page.Start();
                page.BeginGetContext(r =>
                {
                    byte[] html = System.Text.Encoding.ASCII.GetBytes("<html>Log in</html>");
                    System.Net.HttpListenerResponse answer = page.EndGetContext(r).Response;
                    answer.OutputStream.Write(html, 0, html.Length);
                    answer.Close();
                }, null);
                TestDb.AnswerMessage(DialogResult.OK, s => seen = s);
                System.Net.WebRequest.DefaultWebProxy = new System.Net.WebProxy("127.0.0.1", port);
                TestDb.Click(f, "checkForUpdatesToolStripMenuItem");
                System.Net.WebRequest.DefaultWebProxy = null;
                page.Close();
                Assert.Contains("don't know why", seen);
            }
        }
    }
}
