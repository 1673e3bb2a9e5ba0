/*
 * Runs the verify, autofill and site-icon commands against an HttpListener on loopback, then
 * checks the status, scan date, text and icon stored for each bookmark and what the list view
 * shows. The constructor reserves two free ports. It listens only on the first, so addresses under
 * the second, nobody, get no response. A background thread accepts requests until the listener
 * closes and hands each one to the thread pool, so the slow page doesn't hold up other requests.
 * Each test seeds the Default category through Open and runs a command through Run, which waits
 * for the scan worker to go idle.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace StorURL.Tests
{
    /// <summary>
    /// Verify URL, Autofill and Get Site Icons against a web server on 127.0.0.1 with a page (title,
    /// meta description, keywords, icon), a 404, a redirect to the page and a slow page.
    /// </summary>
    public class ScanTests : IDisposable
    {
        private readonly HttpListener server = new HttpListener();
        /// <summary>
        /// Base address with a trailing slash; Open appends bookmark paths to it.
        /// </summary>
        private readonly string site;
        /// <summary>
        /// A loopback address that nothing in this class listens on, used for the no-response case.
        /// </summary>
        private readonly string nobody;

        public ScanTests()
        {
            // FreePort releases each port again, and the listener binds site's port right after.
            site = "http://127.0.0.1:" + FreePort() + "/";
            nobody = "http://127.0.0.1:" + FreePort() + "/";
            server.Prefixes.Add(site);
            server.Start();
            new Thread(() =>
            {
                while (server.IsListening)
                {
                    HttpListenerContext c;
                    // GetContext throws once Dispose closes the listener, which ends this thread.
                    try { c = server.GetContext(); } catch (Exception) { return; }
                    // Answering on the pool keeps the one-second slow page from blocking the
                    // accept loop.
                    ThreadPool.QueueUserWorkItem(_ => Answer(c));
                }
            }) { IsBackground = true }.Start();
        }

        public void Dispose()
        {
            server.Close();
        }

        private static int FreePort()
        {
            // Port 0 lets the system pick a free port; stopping the listener leaves the port free
            // for the caller.
            TcpListener l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        private static void Answer(HttpListenerContext c)
        {
            byte[] body = new byte[0];
            switch (c.Request.Url.AbsolutePath)
            {
                // /slow waits a second and then serves the same page through goto case.
                case "/slow":
                    Thread.Sleep(1000);
                    goto case "/page";
                case "/page":
                    // The page carries a title, a description, keywords and a shortcut-icon link
                    // for autofill and icon fetching to read.
                    body = Encoding.UTF8.GetBytes("<html><head><title>Red Page</title><meta name=\"description\" content=\"All red\"><meta name=\"keywords\" content=\"red, test\"><link rel=\"shortcut icon\" href=\"/red.png\"></head></html>");
                    break;
                case "/red.png":
                    using (Bitmap b = new Bitmap(16, 16))
                    using (MemoryStream ms = new MemoryStream())
                    {
                        // A solid red 16x16 PNG, so the icon test can check a pixel's colour.
                        Graphics.FromImage(b).Clear(Color.Red);
                        b.Save(ms, ImageFormat.Png);
                        body = ms.ToArray();
                    }
                    break;
                case "/moved":
                    // Redirect answers with a 302, which the no-follow test expects.
                    c.Response.Redirect("/page");
                    break;
                default:
                    // Any other path gets 404 with an empty body.
                    c.Response.StatusCode = 404;
                    break;
            }
            // The body is written even when empty, and Close then ends the response.
            c.Response.OutputStream.Write(body, 0, body.Length);
            c.Response.Close();
        }

        /// <summary>
        /// The Default category holds just these sites (name, path on the server or full address),
        /// listed in the window.
        /// </summary>
        private StorURLForm Open(params string[] sites)
        {
            StorURLForm f = TestDb.Open();
            // Removes the seeded bookmarks so only the given sites are in the table.
            TestDb.Sql(f, "delete from urls");
            // Arguments come in name and path pairs, so their count must be even.
            for (int i = 0; i < sites.Length; i += 2)
            {
                // An address starting with http is kept as given. Anything else is a path on the
                // local server, so 'page' becomes site + 'page'.
                string url = sites[i + 1].StartsWith("http") ? sites[i + 1] : site + sites[i + 1];
                TestDb.Sql(f, "insert into urls (parent, name, url, description, tags) values (1, @0, @1, '', '')", sites[i], url);
            }
            // Switching away and back to Default makes the list show the rows inserted above.
            TestDb.Select(f, "Starred");
            TestDb.Select(f, "Default");
            return f;
        }

        private static void Run(StorURLForm f, string item)
        {
            TestDb.Click(f, item);
            // The command runs on the scanWorker BackgroundWorker, and the wait ends when it is no
            // longer busy.
            Assert.True(TestDb.WaitFor(() => !TestDb.Get<BackgroundWorker>(f, "scanWorker").IsBusy));
        }

        private static ListViewItem Item(StorURLForm f, string name)
        {
            // First throws if no row has that text.
            return TestDb.Get<ListView>(f, "lvMain").Items.Cast<ListViewItem>().First(i => i.Text == name);
        }

        [Fact]
        public void VerifyEntireCategoryStoresEachAnswerAndShowsItInTheListAndPane()
        {
            // ok answers 200, gone gets 404, and away points at the port nobody listens on.
            using (StorURLForm f = Open("ok", "page", "gone", "missing", "away", nobody))
            {
                Run(f, "scanEntireCategoryToolStripMenuItem");
                // A site that gives no response is stored with status 0.
                Assert.Equal(new object[] { 200L, 404L, 0L }, new[] { "ok", "gone", "away" }.Select(n => TestDb.Sql(f, "select status from urls where name = @0", n)).ToArray());
                // Every row gets a scan date, including the ones that failed.
                Assert.Equal(0L, TestDb.Sql(f, "select count(*) from urls where scandate is null"));
                // Column 2 shows the code with its reason phrase, or 'No response' for status 0.
                Assert.Equal(new[] { "200 OK", "404 Not Found", "No response" }, new[] { "ok", "gone", "away" }.Select(n => Item(f, n).SubItems[2].Text).ToArray());

                Item(f, "gone").Selected = true;
                // Selecting a row fills the site status pane with the stored answer followed by
                // when it was verified.
                Assert.StartsWith("404 Not Found (verified ", TestDb.Get<Label>(f, "lSiteStatus").Text);
                Assert.Equal("Scan completed!", TestDb.Get<ToolStripStatusLabel>(f, "lStatusText").Text);
            }
        }

        [Fact]
        public void VerifySelectedSiteFollowsARedirectOnlyWhenTheOptionSaysSo()
        {
            using (StorURLForm f = Open("moved", "moved", "ok", "page"))
            {
                Item(f, "moved").Selected = true;
                // Verifying the selected row touches only it. moved follows the redirect to the
                // page and gets 200, while ok keeps a null status.
                Run(f, "tbutVerify");
                Assert.Equal(200L, TestDb.Sql(f, "select status from urls where name = 'moved'"));
                Assert.IsType<DBNull>(TestDb.Sql(f, "select status from urls where name = 'ok'"));

                // With FollowRedirects off, the redirect answer itself is stored and listed.
                TestDb.Get<StorURLSettings>(f, "AppSettings").FollowRedirects = false;
                Run(f, "scanToolStripMenuItem");
                Assert.Equal(302L, TestDb.Sql(f, "select status from urls where name = 'moved'"));
                Assert.Equal("302 Found", Item(f, "moved").SubItems[2].Text);
            }
        }

        [Fact]
        public void VerifyEntireDatabaseReachesSitesOfEveryCategoryAndCancelScanStopsIt()
        {
            // Three slow sites keep the whole-database scan running long enough to cancel it.
            using (StorURLForm f = Open("a", "slow", "b", "slow", "c", "slow"))
            {
                // A second top-level category with a missing path shows the scan reaches beyond
                // Default.
                TestDb.Sql(f, "insert into categories (name, parent) values ('Other', 0)");
                TestDb.Sql(f, "insert into urls (parent, name, url) values (last_insert_rowid(), 'elsewhere', @0)", site + "missing");
                Run(f, "scanEntireDatabaseToolStripMenuItem");
                Assert.Equal(404L, TestDb.Sql(f, "select status from urls where name = 'elsewhere'"));

                // Clears every status so the cancelled run's progress can be counted.
                TestDb.Sql(f, "update urls set status = null");
                TestDb.Click(f, "scanEntireDatabaseToolStripMenuItem");
                Assert.True(TestDb.Get<ToolStripItem>(f, "bCancelScan").Visible);
                // Run clicks cancel and waits for the worker; fewer than all 4 rows may get a
                // status.
                Run(f, "bCancelScan");
                Assert.True((long)TestDb.Sql(f, "select count(*) from urls where status is not null") < 4);
                Assert.False(TestDb.Get<ToolStripItem>(f, "bCancelScan").Visible);
                Assert.Equal("Scan cancelled.", TestDb.Get<ToolStripStatusLabel>(f, "lStatusText").Text);
            }
        }

        [Fact]
        public void AutofillFillsOnlyTheEmptyNameDescriptionAndTags()
        {
            // The first site has an empty name. The second has a name and, after the next line, a
            // description. away gets no answer.
            using (StorURLForm f = Open("", "page", "Mine", "page", "away", nobody))
            {
                TestDb.Sql(f, "update urls set description = 'kept' where name = 'Mine'");
                Run(f, "autoFillEntireCategoryToolStripMenuItem");
                // The empty name is filled from the page title, along with the meta description
                // and keywords.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where name = 'Red Page' and description = 'All red' and tags = 'red, test'"));
                // Mine keeps its name and description; only its empty tags are filled.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where name = 'Mine' and description = 'kept' and tags = 'red, test'"));
                // An unreachable site is left unchanged.
                Assert.Equal(1L, TestDb.Sql(f, "select count(*) from urls where name = 'away' and description = '' and tags = ''"));
                // Column 6 of the list shows the description.
                Assert.Equal("All red", Item(f, "Red Page").SubItems[6].Text);
            }
        }

        [Fact]
        public void SiteIconsAreStoredAndShownBesideTheBookmark()
        {
            using (StorURLForm f = Open("red", "page", "gone", "missing", "away", nobody))
            {
                // Both rows are selected, so one command fetches icons for the two of them.
                Item(f, "red").Selected = true;
                Item(f, "gone").Selected = true;
                Run(f, "getSelectedSitesIconsToolStripMenuItem");
                byte[] icon = (byte[])TestDb.Sql(f, "select favicon from urls where name = 'red'");
                using (Bitmap b = new Bitmap(new MemoryStream(icon)))
                {
                    // The stored blob decodes to the red image served for /red.png.
                    Assert.Equal(Color.Red.ToArgb(), b.GetPixel(8, 8).ToArgb());
                }
                // gone has no icon and away was not selected, which leaves two null favicons.
                Assert.Equal(2L, TestDb.Sql(f, "select count(*) from urls where favicon is null"));
                // A stored icon gets its own key in the small image list. A bookmark without one
                // keeps the Globe key.
                Assert.NotEqual("Globe", Item(f, "red").ImageKey);
                Assert.True(TestDb.Get<ImageList>(f, "ilSmallIcons").Images.ContainsKey(Item(f, "red").ImageKey));
                Assert.Equal("Globe", Item(f, "gone").ImageKey);
            }
        }
    }
}
