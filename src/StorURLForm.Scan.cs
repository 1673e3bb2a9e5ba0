/*
 * Runs one of three per-site jobs over a set of bookmarks: it records each site's HTTP status,
 * fills empty name, description and tags from the page, or stores a 16x16 icon. The menu handlers
 * collect Bookmark objects from the selected rows, all listed rows or the whole urls table, and
 * hand them to StartScan. StartScan builds a new BackgroundWorker, whose DoWork fetches each site
 * off the UI thread and reports one result per site. ProgressChanged writes that result to the
 * database and refreshes the matching list row. scanJob and scanThreadCount are set before the
 * worker starts and are read at every stage, so they must stay fixed while a scan runs.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.SQLite;
using System.Drawing;
using System.IO;
using System.Net;
using System.Windows.Forms;
using HtmlAgilityPack;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        /// <summary>
        /// The three site jobs share scanWorker, the status bar progress and the Cancel Scan button,
        /// so only one of them runs at a time.
        /// </summary>
        private enum ScanJob { Verify, Autofill, Icons }

        /// <summary>
        /// The job of the current or last scan, read by DoWork on the worker thread and by
        /// ProgressChanged, ScanVerb and RunWorkerCompleted on the UI thread.
        /// </summary>
        private ScanJob scanJob;

        private void scanSelectedSiteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Only the selected rows; the category handlers pass every listed row, the database
            // handlers every stored site.
            StartScan(ScanJob.Verify, ListedSites(lvMain.SelectedItems));
        }

        private void scanEntireCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StartScan(ScanJob.Verify, ListedSites(lvMain.Items));
        }

        private void scanEntireDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StartScan(ScanJob.Verify, DatabaseSites());
        }

        private void autoFillSelectedSitesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StartScan(ScanJob.Autofill, ListedSites(lvMain.SelectedItems));
        }

        private void autoFillEntireCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StartScan(ScanJob.Autofill, ListedSites(lvMain.Items));
        }

        private void getSiteIconsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StartScan(ScanJob.Icons, ListedSites(lvMain.SelectedItems));
        }

        private void getSiteIconsEntireCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StartScan(ScanJob.Icons, ListedSites(lvMain.Items));
        }

        private void getSiteIconsEntireDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StartScan(ScanJob.Icons, DatabaseSites());
        }

        private void bCancelScan_Click(object sender, EventArgs e)
        {
            // This only requests cancellation. DoWork checks for it before each site, so the site
            // being fetched still finishes, and its result is reported and saved.
            if (scanWorker != null && scanWorker.IsBusy)
            {
                scanWorker.CancelAsync();
                lStatusText.Text = "Cancelling...";
            }
        }

        private List<Bookmark> ListedSites(IList items)
        {
            List<Bookmark> sites = new List<Bookmark>();
            foreach (ListViewItem item in items)
            {
                // Rows whose Tag is not a Bookmark are skipped; an empty selection gives an empty
                // list.
                if (item.Tag is Bookmark) { sites.Add(item.Tag as Bookmark); }
            }
            return sites;
        }

        private List<Bookmark> DatabaseSites()
        {
            List<Bookmark> sites = new List<Bookmark>();
            // Reads every row of urls, whatever category is shown, on the UI thread before the
            // worker starts.
            SQLiteCommand command = new SQLiteCommand("select * from urls", this.connection);
            SQLiteDataReader reader = command.ExecuteReader();
            while (reader.Read())
            {
                sites.Add(new Bookmark(reader));
            }
            reader.Close();
            reader.Dispose();
            return sites;
        }

        /// <summary>
        /// The worker only talks to the sites; every database write and control update happens in
        /// ProgressChanged, on the UI thread, so the shared connection is used from one thread.
        /// </summary>
        private void StartScan(ScanJob job, List<Bookmark> sites)
        {
            // A request made while a scan runs is dropped, not queued, because scanJob and the
            // counter are shared with the running worker.
            if (scanWorker != null && scanWorker.IsBusy) { return; }

            scanJob = job;
            scanThreadCount = sites.Count;
            // A new worker for each scan keeps the handlers of an earlier run from being attached
            // twice.
            scanWorker = new BackgroundWorker();
            scanWorker.WorkerReportsProgress = true;
            scanWorker.WorkerSupportsCancellation = true;
            scanWorker.DoWork += new DoWorkEventHandler(scanWorker_DoWork);
            scanWorker.ProgressChanged += new ProgressChangedEventHandler(scanWorker_ProgressChanged);
            scanWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(scanWorker_RunWorkerCompleted);

            pbScanStatus.Style = ProgressBarStyle.Continuous;
            pbScanStatus.Value = 0;
            bCancelScan.Visible = true;
            lStatusText.Text = string.Format("{0} 0 of {1} sites...", ScanVerb(), scanThreadCount);
            scanWorker.RunWorkerAsync(sites);
        }

        private string ScanVerb()
        {
            return (scanJob == ScanJob.Verify) ? "Verifying" : (scanJob == ScanJob.Autofill) ? "Autofilling" : "Getting icons for";
        }

        private void scanWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker worker = sender as BackgroundWorker;
            List<Bookmark> sites = e.Argument as List<Bookmark>;
            // With no sites the loop never runs and RunWorkerCompleted follows at once, so the
            // division by sites.Count below is never reached with zero.
            for (int i = 0; i < sites.Count; i++)
            {
                if (worker.CancellationPending)
                {
                    e.Cancel = true;
                    return;
                }

                // result stays null when the job throws, since each site's exception is swallowed
                // so the scan goes on. For Verify, a URL that WebRequest.Create rejects therefore
                // reports null rather than 0.
                object result = null;
                try
                {
                    if (scanJob == ScanJob.Verify) { result = VerifyURL(sites[i].URL); }
                    if (scanJob == ScanJob.Autofill) { result = DocumentDetails.GetDetails(sites[i].URL); }
                    if (scanJob == ScanJob.Icons) { result = GetSiteIcon(sites[i].URL); }
                }
                catch (Exception) { }

                // The multiplication comes before the integer division: with 3 sites the reports
                // are 33, 66 and 100. The array holds the Bookmark, the result and the 1-based
                // count, and ProgressChanged unpacks them by position.
                worker.ReportProgress((i + 1) * 100 / sites.Count, new object[] { sites[i], result, i + 1 });
            }
        }

        /// <summary>
        /// Returns the HTTP status code of the answer, or 0 when no server answered.
        /// </summary>
        private int VerifyURL(string url)
        {
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                // With redirects not followed, the redirect's own 3xx code is what gets returned.
                request.AllowAutoRedirect = AppSettings.FollowRedirects;
                // Milliseconds, so ten seconds per site.
                request.Timeout = 10000;
                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                {
                    return (int)response.StatusCode;
                }
            }
            catch (WebException ex)
            {
                // Error statuses such as 404 arrive as a WebException that carries the response,
                // so their code is still read. DNS failures, timeouts and refused connections
                // carry no HTTP response and give 0.
                if (ex.Response is HttpWebResponse)
                {
                    return (int)(ex.Response as HttpWebResponse).StatusCode;
                }
                return 0;
            }
        }

        /// <summary>
        /// The icon named by the page's link rel="icon" tag, else the site's /favicon.ico, as 16x16.
        /// </summary>
        private Image GetSiteIcon(string url)
        {
            TOWebClient client = new TOWebClient();
            Uri page = new Uri(url);
            // The fallback is the root of the page's host: a page at /a/b.html falls back to that
            // host's /favicon.ico.
            Uri icon = new Uri(page, "/favicon.ico");
            try
            {
                HtmlAgilityPack.HtmlDocument doc = new HtmlAgilityPack.HtmlDocument();
                doc.LoadHtml(client.DownloadString(page));
                // Matches the first link with an href whose rel contains "icon" in any case, so
                // both "shortcut icon" and "apple-touch-icon" match. translate lowers only the
                // letters I, C, O and N.
                HtmlNode link = doc.DocumentNode.SelectSingleNode("//link[contains(translate(@rel,'ICON','icon'),'icon')][@href]");
                if (link != null)
                {
                    // Relative and absolute hrefs both resolve against the page; DeEntitize turns
                    // entities such as &amp; in the attribute back into characters.
                    icon = new Uri(page, HtmlEntity.DeEntitize(link.GetAttributeValue("href", "")));
                }
            }
            catch (WebException) { }

            // Only a failed page download falls back to /favicon.ico. A failed icon download or an
            // unreadable image throws to DoWork's catch, leaving the result null.
            using (MemoryStream ms = new MemoryStream(client.DownloadData(icon)))
            using (Image image = Image.FromStream(ms))
            {
                // The loaded image and its stream are disposed on leaving; only what ResizeImage
                // returns is passed on.
                return StorURLFunctions.ResizeImage(image, 16, 16);
            }
        }

        private static string StatusText(object status)
        {
            int code;
            // A null or non-numeric status gives empty text, 0 gives "No response", and for
            // example 404 gives "404 Not Found".
            if (status == null || !int.TryParse(status.ToString(), out code)) { return string.Empty; }
            if (code == 0) { return "No response"; }
            return code + " " + System.Web.HttpWorkerRequest.GetStatusDescription(code);
        }

        private void scanWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            object[] state = e.UserState as object[];
            Bookmark site = state[0] as Bookmark;
            object result = state[1];
            SQLiteCommand command = null;

            // Verify always writes, so a null result clears the stored status and every site gets
            // a new scandate.
            if (scanJob == ScanJob.Verify)
            {
                command = new SQLiteCommand("update urls set status = @status, scandate = @scandate where id = @id", this.connection);
                command.Parameters.Add(new SQLiteParameter("@status", result));
                command.Parameters.Add(new SQLiteParameter("@scandate", DateTime.Now));
            }
            if (scanJob == ScanJob.Autofill && result != null)
            {
                // Only empty fields are filled; what the user typed stays.
                DocumentDetails details = result as DocumentDetails;
                // nullif turns '' into null and coalesce keeps the first non-null value. A name
                // 'Home' stays; an empty name becomes the page title.
                command = new SQLiteCommand("update urls set name = coalesce(nullif(name, ''), @name), description = coalesce(nullif(description, ''), @description), tags = coalesce(nullif(tags, ''), @tags) where id = @id", this.connection);
                command.Parameters.Add(new SQLiteParameter("@name", details.Title));
                command.Parameters.Add(new SQLiteParameter("@description", details.Description));
                command.Parameters.Add(new SQLiteParameter("@tags", details.Keywords));
            }
            // A failed icon fetch writes nothing, so the stored favicon is kept.
            if (scanJob == ScanJob.Icons && result != null)
            {
                command = new SQLiteCommand("update urls set favicon = @favicon where id = @id", this.connection);
                command.Parameters.Add(new SQLiteParameter("@favicon", Bookmark.ImageToByte(result as Image)));
            }

            if (command != null)
            {
                // @id is added last so that one statement path serves all three jobs.
                command.Parameters.Add(new SQLiteParameter("@id", site.ID));
                command.ExecuteNonQuery();
                // Only listed rows are redrawn; sites of other categories reached by a database
                // scan are written but not shown.
                RefreshListedSite(site.ID);
            }

            pbScanStatus.Value = e.ProgressPercentage;
            lStatusText.Text = string.Format("{0} {1} of {2} sites...", ScanVerb(), state[2], scanThreadCount);
        }

        /// <summary>
        /// Reloads a changed site into its row of the list and, when it is selected, the
        /// information pane.
        /// </summary>
        private void RefreshListedSite(long id)
        {
            // The loop does not stop at the first match, so every row carrying that id is updated.
            foreach (ListViewItem item in lvMain.Items)
            {
                if (item.Tag is Bookmark && (item.Tag as Bookmark).ID == id)
                {
                    // Reloads from the database rather than reusing the worker's Bookmark, so the
                    // row shows what the coalesce update actually kept.
                    SQLiteCommand command = new SQLiteCommand("select * from urls where id = @id", this.connection);
                    command.Parameters.Add(new SQLiteParameter("@id", id));
                    SQLiteDataReader reader = command.ExecuteReader();
                    if (reader.Read())
                    {
                        SetListItem(item, new Bookmark(reader));
                    }
                    reader.Close();
                    reader.Dispose();
                    // Re-runs the selection handler so the pane shows the new values.
                    if (item.Selected) { lvMain_SelectedIndexChanged(lvMain, EventArgs.Empty); }
                }
            }
        }

        private void scanWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            bCancelScan.Visible = false;
            pbScanStatus.Value = 0;
            lStatusText.Text = e.Cancelled ? "Scan cancelled." : "Scan completed!";
            DoWait();
            // Autofill and icon jobs can change names and icons. SomethingChanged makes the
            // floating toolbar and tray menu rebuild the next time they are shown, and a visible
            // floating tree view reloads now.
            if (scanJob != ScanJob.Verify)
            {
                SomethingChanged = true;
                UpdateFloatingTreeview();
            }
        }
    }
}
