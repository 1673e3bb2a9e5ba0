/*
 * Imports bookmarks from Firefox, Opera, Netscape bookmark HTML, older StorURL files and folders,
 * StorURL XML and StorURL Online text into the open database, and writes categories out as XML,
 * Netscape HTML, an HTML table page or a zipped copy of the file. A menu handler picks the source
 * and hands it to StartImport, which runs the worker on a BackgroundWorker wrapped by
 * OneImportAtATime, so it holds the connection lock inside an outer transaction. Each worker makes
 * a dated root category with AddImportCategory, fills it through AddImportBookmark and returns
 * that root node as e.Result. importWorker_RunWorkerCompleted then inserts the node into tvMain or
 * reports the error. The exports walk the tree with SubCategories and WalkCategory, passing
 * callbacks that write each category opening, bookmark and category closing.
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Data.SQLite;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Xml;
using ICSharpCode.SharpZipLib.Zip;
using Microsoft.VisualBasic;
using Newtonsoft.Json.Linq;

namespace StorURL
{
    public partial class StorURLForm : Form
    {
        #region Import helpers
        /// <summary>
        /// Adds a category row under parent (a root category when parent is null) and returns its
        /// tree node, already added to the parent's nodes.
        /// </summary>
        private TreeNode AddImportCategory(TreeNode parent, string name)
        {
            // The parent is the tree node's Tag, the category id; a null parent stores 0, the root
            // level that SubCategories(0) reads back for exports.
            SQLiteCommand dbcmd = new SQLiteCommand("insert into categories (parent, name) values (@parent, @catname);", this.connection);
            dbcmd.Parameters.Add(new SQLiteParameter("@parent", parent == null ? 0 : parent.Tag));
            dbcmd.Parameters.Add(new SQLiteParameter("@catname", name));
            dbcmd.ExecuteNonQuery();

            TreeNode node = new TreeNode(name);
            // LastInsertRowId is the id SQLite gave the row just inserted. It becomes the node's
            // Tag, which AddImportBookmark and later AddImportCategory calls read back as the
            // parent id.
            node.Tag = Convert.ToInt32(this.connection.LastInsertRowId);
            node.ContextMenuStrip = this.tvMainRCMenu;
            // A root node, one with a null parent, is not added to any tree here;
            // importWorker_RunWorkerCompleted inserts it into tvMain once the worker returns it as
            // e.Result.
            if (parent != null) { parent.Nodes.Add(node); }
            return node;
        }

        /// <summary>
        /// Inserts one bookmark row under the category whose id is parent.Tag, so parent must be a
        /// node made by AddImportCategory; only the listed columns of urls are set here.
        /// </summary>
        private void AddImportBookmark(TreeNode parent, Bookmark bm)
        {
            SQLiteCommand dbcmd = new SQLiteCommand("insert into urls (parent, name, url, description, date_added, tags, starred) values (@parent, @name, @url, @description, @date_added, @tags, @starred)", this.connection);
            dbcmd.Parameters.Add(new SQLiteParameter("@parent", parent.Tag));
            dbcmd.Parameters.Add(new SQLiteParameter("@name", bm.Name));
            dbcmd.Parameters.Add(new SQLiteParameter("@url", bm.URL));
            // A null description is stored as an empty string; tags are passed on as they are.
            dbcmd.Parameters.Add(new SQLiteParameter("@description", bm.Description ?? String.Empty));
            dbcmd.Parameters.Add(new SQLiteParameter("@date_added", bm.AddDate));
            dbcmd.Parameters.Add(new SQLiteParameter("@tags", bm.Tags));
            dbcmd.Parameters.Add(new SQLiteParameter("@starred", bm.Starred));
            dbcmd.ExecuteNonQuery();
        }

        /// <summary>
        /// Runs an import worker whose result is the new dated category node. Each worker writes
        /// inside one transaction, so a file it can't read leaves nothing behind.
        /// </summary>
        private void StartImport(string status, DoWorkEventHandler work, object argument)
        {
            // The marquee runs until importWorker_RunWorkerCompleted switches the bar back to
            // Continuous, whether the import succeeded or failed.
            this.lStatusText.Text = status;
            this.pbScanStatus.Style = ProgressBarStyle.Marquee;

            BackgroundWorker importWorker = new BackgroundWorker();
            // The handler is wrapped, so it runs under the connection lock and an outer
            // transaction; the argument given below reaches it as e.Argument.
            importWorker.DoWork += OneImportAtATime(work);
            // RunWorkerCompleted is raised on the thread that started the worker, here the UI
            // thread, so the completion handler can change the tree.
            importWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(importWorker_RunWorkerCompleted);
            importWorker.RunWorkerAsync(argument);
        }

        /// <summary>
        /// The import workers share the form's connection: they run one at a time, each inside one
        /// transaction, so that a second import waits for the first and a worker that fails leaves
        /// nothing behind.
        /// </summary>
        private DoWorkEventHandler OneImportAtATime(DoWorkEventHandler work)
        {
            return delegate (object sender, DoWorkEventArgs e)
            {
                // Locking on the connection object makes a second worker started while one runs
                // wait here until the first has committed or thrown.
                lock (this.connection)
                using (SQLiteTransaction transaction = this.connection.BeginTransaction())
                {
                    // If work throws, Commit is skipped and disposing the transaction rolls the
                    // writes back; the exception then reaches RunWorkerCompleted as e.Error.
                    work(sender, e);
                    transaction.Commit();
                }
            };
        }

        void importWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            this.pbScanStatus.Style = ProgressBarStyle.Continuous;
            // Errors from any worker end here, whether a file that fails to parse or an
            // InvalidDataException a worker throws itself. e.Result is not read on this path,
            // since reading it throws when Error is set.
            if (e.Error != null)
            {
                this.lStatusText.Text = "Import failed.";
                MessageBox.Show("Nothing was imported from this file:" + Environment.NewLine + Environment.NewLine + e.Error.Message,
                    "Import failed", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            TreeNode n = e.Result as TreeNode;
            // The imported root goes just before the last Special_Category_Count nodes. For
            // example, with 7 root nodes and a count of 3, it is inserted at index 4.
            this.tvMain.Nodes.Insert(this.tvMain.Nodes.Count - Special_Category_Count, n);

            // Setting SelectedNode fires tvMain_AfterSelect, which lists the bookmarks kept
            // directly in the new category.
            this.tvMain.SelectedNode = n;
            this.lStatusText.Text = n.Text + " completed!";
            // DoWait clears this message after five seconds, unless another job has written to the
            // status bar in the meantime.
            this.DoWait();
        }

        /// <summary>
        /// Names each import's root category: the source followed by today's date in the current
        /// culture's short format.
        /// </summary>
        private static string ImportName(string source)
        {
            return "Import: " + source + " " + DateTime.Now.ToShortDateString();
        }
        #endregion

        #region Mozilla Firefox places.sqlite
        private void firefoxToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // This item only opens its submenu; the submenu's entries start the imports.
            this.firefoxToolStripMenuItem.ShowDropDown();
        }

        private void importFirefoxPlacesFileToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Without a remembered folder, the dialog opens in Firefox's profiles folder under the
            // roaming application data folder.
            string iDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"Mozilla\Firefox\Profiles");
            if (AppSettings.FirefoxImportPath != null && AppSettings.FirefoxImportPath != String.Empty)
            {
                iDir = AppSettings.FirefoxImportPath;
            }

            OpenFileDialog ofd = new OpenFileDialog();
            ofd.InitialDirectory = iDir;
            ofd.Filter = "Firefox Places Database|places.sqlite|All Files|*.*";
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                // The import runs in the background. The folder is saved right after it starts,
                // whether or not the import later succeeds.
                StartImport("Importing from a Firefox places file...", importFFPlacesWorker_DoWork, ofd.FileName);

                AppSettings.FirefoxImportPath = Path.GetDirectoryName(ofd.FileName);
                this.SaveSettings();
            }
        }

        /// <summary>
        /// The places file gets its own read-only connection, and rows are written through the
        /// form's connection. The walk starts at the moz_bookmarks row whose parent is 0 and builds
        /// the tree under a new dated category.
        /// </summary>
        void importFFPlacesWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // Read only, so a places file that Firefox holds open is not changed.
            using (SQLiteConnection places = new SQLiteConnection("Data Source=" + e.Argument + ";Read Only=True"))
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                places.Open();
                TreeNode ffnode = AddImportCategory(null, ImportName("Firefox"));
                // ExecuteScalar gives null when no row has parent 0, and Convert.ToInt64 turns
                // null into 0, so the walk then lists the children of id 0.
                long root = Convert.ToInt64(new SQLiteCommand("select id from moz_bookmarks where parent = 0", places).ExecuteScalar());
                RecursivePlacesImport(places, root, ffnode);
                transaction.Commit();
                e.Result = ffnode;
            }
        }

        /// <summary>
        /// Type 1 rows are bookmarks (their URL in moz_places), type 2 rows are folders. The tags
        /// root is left out: its folders only repeat bookmarks found elsewhere.
        /// </summary>
        private void RecursivePlacesImport(SQLiteConnection places, long parent, TreeNode parent_category)
        {
            // All child rows are read into memory and the reader is closed before any recursion,
            // so each nested query runs on the places connection with no reader still open on it.
            List<object[]> rows = new List<object[]>();
            // The left join keeps folders, which have no moz_places row and so a null url. ifnull
            // lets a row without a guid pass the tags filter instead of being dropped by a
            // comparison with null. Ordering by position keeps the browser's order.
            SQLiteCommand query = new SQLiteCommand("select b.id, b.type, b.title, b.dateAdded, p.url from moz_bookmarks b left join moz_places p on b.fk = p.id where b.parent = @parent and ifnull(b.guid, '') <> @tags order by b.position", places);
            query.Parameters.Add(new SQLiteParameter("@parent", parent));
            query.Parameters.Add(new SQLiteParameter("@tags", "tags________"));
            using (SQLiteDataReader reader = query.ExecuteReader())
            {
                while (reader.Read())
                {
                    object[] row = new object[5];
                    // GetValues fills the array in select order: id, type, title, dateAdded, url.
                    reader.GetValues(row);
                    rows.Add(row);
                }
            }

            foreach (object[] row in rows)
            {
                // A null title becomes an empty string through DBNull's ToString.
                string title = row[2].ToString();
                if (row[1].ToString() == "1")
                {
                    Bookmark bm = new Bookmark();
                    bm.URL = row[4].ToString();
                    // A bookmark without a title is named after its URL.
                    bm.Name = title != String.Empty ? title : bm.URL;
                    // dateAdded is handed to TimestampConvert with the Unix epoch as its base.
                    bm.AddDate = StorURLFunctions.TimestampConvert(new DateTime(1970, 1, 1), row[3]);
                    AddImportBookmark(parent_category, bm);
                }
                else if (row[1].ToString() == "2")
                {
                    // A folder becomes a category under the current one, and its children are read
                    // the same way. Rows of any type other than 1 or 2 are skipped.
                    RecursivePlacesImport(places, Convert.ToInt64(row[0]), AddImportCategory(parent_category, title));
                }
            }
        }
        #endregion

        #region Opera
        private void importOperaBookmarkFileToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Without a remembered folder, the dialog opens in Opera's Opera Stable folder under
            // the roaming application data folder; the chosen folder is remembered after the
            // import starts.
            string iDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), @"Opera Software\Opera Stable");
            if (AppSettings.OperaImportPath != null && AppSettings.OperaImportPath != String.Empty)
            {
                iDir = AppSettings.OperaImportPath;
            }

            OpenFileDialog ofd = new OpenFileDialog();
            ofd.InitialDirectory = iDir;
            ofd.Filter = "Bookmark File|Bookmarks|All Files|*.*";
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                StartImport("Importing from Opera...", importOperaWorker_DoWork, ofd.FileName);

                AppSettings.OperaImportPath = Path.GetDirectoryName(ofd.FileName);
                this.SaveSettings();
            }
        }

        /// <summary>
        /// Each root of the file is a folder; Opera keeps some of its roots (Speed Dial, Trash...)
        /// one level down, in "custom_root".
        /// </summary>
        void importOperaWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // The file is JSON, and its "roots" object holds one property per root folder.
            JToken roots = JObject.Parse(File.ReadAllText(e.Argument.ToString()))["roots"];
            // Every property value of roots goes into folders, custom_root's own value included;
            // its children are then appended below as separate entries as well.
            JArray folders = new JArray(roots.Children<JProperty>().Select(p => p.Value));
            if (roots["custom_root"] != null)
            {
                foreach (JProperty p in roots["custom_root"]) { folders.Add(p.Value); }
            }

            // RecursiveOperaImport receives the combined array, to place under one dated category.
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                TreeNode operanode = AddImportCategory(null, ImportName("Opera"));
                RecursiveOperaImport(folders, operanode);
                transaction.Commit();
                e.Result = operanode;
            }
        }
        #endregion

        #region Netscape bookmark file
        private void importNetscapeBookmarksFileToolStripMenuItem_Click(object sender, EventArgs e)
        {
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            ofd.Filter = "Bookmarks HTML File (*.html, *.htm)|*.html;*.htm|All Files|*.*";
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                StartImport("Importing from a bookmarks HTML file...", importNetscapeWorker_DoWork, ofd.FileName);
            }
        }

        /// <summary>
        /// Reads the tags in file order: an H3 opens a category whose DL closes it, an A is a
        /// bookmark and the DD after it is its description.
        /// </summary>
        void importNetscapeWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // The whole file is read at once. The doctype check rejects other HTML before any
            // category is written, and its message appears in the failure dialog.
            string html = File.ReadAllText(e.Argument.ToString());
            if (html.IndexOf("<!DOCTYPE NETSCAPE-Bookmark-file", StringComparison.OrdinalIgnoreCase) < 0)
            {
                throw new InvalidDataException("This is not a bookmarks HTML file.");
            }

            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                // The stack holds the open categories, innermost on top. Its bottom entry is the
                // dated import category, which is never popped.
                Stack<TreeNode> categories = new Stack<TreeNode>();
                categories.Push(AddImportCategory(null, ImportName("Bookmarks HTML")));
                // A bookmark is held back until the next match, so that a DD after its A can still
                // set the description before the row is written.
                Bookmark pending = null;
                TreeNode pendingParent = null;

                // The closing tag added at the end lets the last bookmark be written like the others.
                foreach (Match m in Regex.Matches(html + "</dl>", @"<h3[^>]*>(.*?)</h3>|<a\s([^>]*)>(.*?)</a>|<dd>([^<]*)|</dl>", RegexOptions.IgnoreCase | RegexOptions.Singleline))
                {
                    // A DD with no pending bookmark falls through, matches none of the cases
                    // below, and is ignored.
                    if (m.Groups[4].Success && pending != null)
                    {
                        pending.Description = WebUtility.HtmlDecode(m.Groups[4].Value).Trim();
                        continue;
                    }
                    if (pending != null)
                    {
                        // Any match other than a DD ends the pending bookmark. It is written to
                        // the category that was on top when its A was read, held in pendingParent.
                        AddImportBookmark(pendingParent, pending);
                        pending = null;
                    }

                    // Trace of <H3>W</H3><DL><DT><A HREF="u">N</A><DD>d</DL>: the H3 pushes W, the
                    // A makes N pending under W, the DD sets its description to "d", and the </DL>
                    // writes N and then pops W.
                    if (m.Groups[1].Success)
                    {
                        categories.Push(AddImportCategory(categories.Peek(), WebUtility.HtmlDecode(m.Groups[1].Value).Trim()));
                    }
                    else if (m.Groups[2].Success)
                    {
                        pending = new Bookmark();
                        // Only a double-quoted HREF is read; an A without one gets an empty URL.
                        pending.URL = WebUtility.HtmlDecode(Regex.Match(m.Groups[2].Value, "href=\"([^\"]*)\"", RegexOptions.IgnoreCase).Groups[1].Value);
                        pending.Name = WebUtility.HtmlDecode(m.Groups[3].Value).Trim();
                        long added;
                        // A missing or non-numeric ADD_DATE leaves added at 0, the epoch itself.
                        long.TryParse(Regex.Match(m.Groups[2].Value, "add_date=\"(\\d+)\"", RegexOptions.IgnoreCase).Groups[1].Value, out added);
                        // ADD_DATE is in seconds. Multiplying by a million brings it to the unit
                        // of the Firefox dateAdded values given to the same converter, so 60
                        // becomes 60000000.
                        pending.AddDate = StorURLFunctions.TimestampConvert(new DateTime(1970, 1, 1), (object)(added * 1000000));
                        pendingParent = categories.Peek();
                    }
                    else if (m.Value.StartsWith("</") && categories.Count > 1)
                    {
                        // A closing DL pops one level. The Count check keeps the import category,
                        // so the file's outermost </DL> and the appended one leave it in place.
                        categories.Pop();
                    }
                }

                transaction.Commit();
                // A Stack enumerates from top to bottom, so Last returns the bottom entry: the
                // dated import category, whatever was still open above it.
                e.Result = categories.Last();
            }
        }
        #endregion

        #region Earlier StorURL versions
        private void importPrevStorURL1_Click(object sender, EventArgs e)
        {
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.Filter = "StorURL Database Files (*.udb)|*.udb";
            ofd.Title = "Choose the database to import...";
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                StartImport("Importing from a StorURL 1.0 - 2.49 database...", importUDBWorker_DoWork, ofd.FileName);
            }
        }

        /// <summary>
        /// A file named sitedb.udb holds "+folder" and "-folder|..." lines and
        /// "=name|url|desc|?|category" lines, the category a folder path; any other .udb holds
        /// "name|url|desc" lines. Lines starting with "#" are comments.
        /// </summary>
        void importUDBWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            string fName = e.Argument.ToString();
            // The file name alone picks the format, compared without regard to case through
            // ToLower.
            bool sitedb = Path.GetFileName(fName).ToLower() == "sitedb.udb";
            int count = 0;

            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                TreeNode sunode = AddImportCategory(null, ImportName("StorURL"));
                // Folder paths are keyed without regard to case, so "Work" and "work" share one
                // category.
                Dictionary<string, TreeNode> folders = new Dictionary<string, TreeNode>(StringComparer.OrdinalIgnoreCase);

                foreach (string line in File.ReadAllLines(fName))
                {
                    // Empty lines and "#" lines are skipped in both formats.
                    if (line.Length == 0 || line.StartsWith("#")) { continue; }
                    if (sitedb && (line.StartsWith("+") || line.StartsWith("-")))
                    {
                        // A folder line makes the category for the path before its first "|".
                        // Execution then goes on, and the check below skips the line because it
                        // does not start with "=".
                        ImportFolderPath(sunode, folders, line.Substring(1).Split('|')[0]);
                    }
                    // For sitedb the leading "=" is cut off before splitting. Example:
                    // "=Name|u|d|?|Work\News" gives five parts, and part 4, "Work\News", picks the
                    // category.
                    string[] parts = (sitedb && line.StartsWith("=") ? line.Substring(1) : line).Split('|');
                    // sitedb lines need a leading "=" and five parts. Other files need a name and
                    // a URL, so "Name|u" is kept with an empty description and "Name" alone is
                    // skipped.
                    if ((sitedb && (!line.StartsWith("=") || parts.Length < 5)) || parts.Length < 2) { continue; }

                    Bookmark bm = new Bookmark();
                    bm.Name = parts[0];
                    bm.URL = parts[1];
                    bm.Description = parts.Length > 2 ? parts[2] : String.Empty;
                    // These formats carry no date, so the time of the import is used.
                    bm.AddDate = DateTime.Now;
                    AddImportBookmark(sitedb ? ImportFolderPath(sunode, folders, parts[4]) : sunode, bm);
                    count++;
                }

                // Throwing before Commit also rolls back the dated category, so a file without
                // bookmarks leaves no empty category behind.
                if (count == 0) { throw new InvalidDataException("No bookmarks were found in this file."); }
                transaction.Commit();
                e.Result = sunode;
            }
        }

        /// <summary>
        /// The category for a folder path such as "Work\News", made with its parents the first
        /// time the path is seen.
        /// </summary>
        private TreeNode ImportFolderPath(TreeNode root, Dictionary<string, TreeNode> folders, string path)
        {
            TreeNode node = root;
            // key is the path up to the current part, each part prefixed with a backslash, so both
            // kinds of separator map to the same key.
            string key = "";
            // Example: "Work/News" and "Work\News\" both give the keys "\Work" and "\Work\News";
            // the first call creates both categories and the second finds them. An empty path
            // leaves node at root, so those bookmarks go straight into the import category.
            foreach (string part in path.Split(new char[] { '\\', '/' }, StringSplitOptions.RemoveEmptyEntries))
            {
                key += "\\" + part;
                if (!folders.ContainsKey(key))
                {
                    folders[key] = AddImportCategory(node, part);
                }
                node = folders[key];
            }
            return node;
        }

        private void importPrevStorURL25_Click(object sender, EventArgs e)
        {
            ImportIEWindow f = new ImportIEWindow();
            StorURLFunctions.RecursiveFontSize(f, AppSettings.FontSize);
            f.Text = "Import a StorURL 2.5 - 2.99 Profile Folder";
            if (f.ShowDialog(this) == DialogResult.OK)
            {
                // The folder is checked on the UI thread before a worker starts, so a missing
                // folder gets a warning instead of a failed import.
                if (!Directory.Exists(f.FolderPath))
                {
                    MessageBox.Show(String.Format("The path you specified does not exist.\n\n{0}", f.FolderPath),
                        "Path not found", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                StartImport("Importing from a StorURL 2.5 profile...", importProfileWorker_DoWork, f.FolderPath);
            }
        }

        void importProfileWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                TreeNode sunode = AddImportCategory(null, ImportName("StorURL Profile"));
                // Files beside the category folders (such as the stylesheet) are no sites.
                foreach (string dir in Directory.GetDirectories(e.Argument.ToString()))
                {
                    // Each category folder becomes a category under the dated one; the chosen
                    // folder itself adds no category.
                    RecursiveProfileImport(dir, sunode);
                }
                transaction.Commit();
                e.Result = sunode;
            }
        }

        /// <summary>
        /// A folder is a category and each file in it a site: its first ":" line is the title,
        /// the second the URL, the third and the rest of the file the description.
        /// </summary>
        private void RecursiveProfileImport(string path, TreeNode parent_category)
        {
            // The folder's own name, without its path, names the category.
            TreeNode category = AddImportCategory(parent_category, Path.GetFileName(path));
            // Subfolders are imported before the files of this folder.
            foreach (string dir in Directory.GetDirectories(path))
            {
                RecursiveProfileImport(dir, category);
            }

            foreach (string site in Directory.GetFiles(path))
            {
                string[] lines = File.ReadAllLines(site);
                // These are the indices of the first three lines that start with ":"; any other
                // lines before the third one play no part.
                List<int> fields = Enumerable.Range(0, lines.Length).Where(i => lines[i].StartsWith(":")).Take(3).ToList();
                // A file with fewer than two ":" lines has no URL, so it is not imported.
                if (fields.Count < 2) { continue; }

                Bookmark bm = new Bookmark();
                bm.Name = lines[fields[0]].Substring(1);
                bm.URL = lines[fields[1]].Substring(1);
                // Example: the lines ":Title", ":u", ":First" and "Second" give fields 0, 1 and 2.
                // The lines from index 2 join into ":First", a newline and "Second", and
                // Substring(1) removes only the first colon.
                bm.Description = fields.Count > 2 ? String.Join(Environment.NewLine, lines.Skip(fields[2])).Substring(1).TrimEnd() : String.Empty;
                // The file's creation time stands for the date the bookmark was added.
                bm.AddDate = File.GetCreationTime(site);
                AddImportBookmark(category, bm);
            }
        }
        #endregion

        #region StorURL XML
        /// <summary>
        /// Writes every category and bookmark as nested category and bookmark elements under a
        /// StorURL element, with no XML declaration before it (importStorURL3_Click checks the
        /// first node).
        /// </summary>
        private void GenerateSUXDB(string filename)
        {
            XmlWriterSettings settings = new XmlWriterSettings();
            settings.OmitXmlDeclaration = true;
            settings.Indent = true;
            using (XmlWriter writer = XmlWriter.Create(filename, settings))
            {
                writer.WriteStartElement("StorURL");
                // Each root category, the ones with parent 0, is written with its whole subtree.
                // open writes a category element with its name and close ends it, so the elements
                // nest as the tree does.
                foreach (KeyValuePair<int, string> root in SubCategories(0))
                {
                    WalkCategory(root.Key, root.Value,
                        name => { writer.WriteStartElement("category"); writer.WriteAttributeString("name", name); },
                        bm =>
                        {
                            writer.WriteStartElement("bookmark");
                            writer.WriteAttributeString("name", bm.Name);
                            writer.WriteAttributeString("url", bm.URL);
                            writer.WriteAttributeString("description", bm.Description);
                            writer.WriteAttributeString("tags", bm.Tags);
                            writer.WriteAttributeString("starred", bm.Starred.ToString());
                            // The "o" format is the round-trip form, which DateTime.TryParse in
                            // RecursiveSUXDBImport reads back.
                            writer.WriteAttributeString("date_added", bm.AddDate.ToString("o"));
                            writer.WriteEndElement();
                        },
                        () => writer.WriteEndElement());
                }
                writer.WriteEndElement();
            }
            this.lStatusText.Text = "Database exported to " + filename;
        }

        void ImportSUXDBWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            XmlDocument BookmarkFileContents = new XmlDocument();
            // With no resolver, loading fetches no external entities or DTDs.
            BookmarkFileContents.XmlResolver = null;
            // A file that is not well-formed XML throws here, before the transaction begins.
            BookmarkFileContents.Load(e.Argument.ToString());

            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                TreeNode sunode = AddImportCategory(null, ImportName("StorURL XML"));
                // The walk starts at the root element without checking its name; only its category
                // and bookmark children are read.
                RecursiveSUXDBImport(BookmarkFileContents.DocumentElement, sunode);
                transaction.Commit();
                e.Result = sunode;
            }
        }

        /// <summary>
        /// Forwards to the shared completion handler, so an XML import reports success and failure
        /// the same way as the others.
        /// </summary>
        void ImportSUXDBWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            importWorker_RunWorkerCompleted(sender, e);
        }

        private void RecursiveSUXDBImport(XmlNode parent, TreeNode parent_category)
        {
            // OfType skips text, whitespace and comment nodes; elements with other names are
            // passed over along with their children.
            foreach (XmlElement item in parent.ChildNodes.OfType<XmlElement>())
            {
                if (item.Name == "category")
                {
                    RecursiveSUXDBImport(item, AddImportCategory(parent_category, item.GetAttribute("name")));
                }
                else if (item.Name == "bookmark")
                {
                    Bookmark bm = new Bookmark();
                    // GetAttribute returns an empty string for a missing attribute, so a bookmark
                    // lacking one gets empty values.
                    bm.Name = item.GetAttribute("name");
                    bm.URL = item.GetAttribute("url");
                    bm.Description = item.GetAttribute("description");
                    bm.Tags = item.GetAttribute("tags");
                    // TryParse sets its out argument to 0 on failure, so a missing or bad value
                    // leaves the bookmark unstarred.
                    int.TryParse(item.GetAttribute("starred"), out bm.Starred);
                    // A failed parse sets DateTime.MinValue, which is replaced by the time of the
                    // import.
                    if (!DateTime.TryParse(item.GetAttribute("date_added"), out bm.AddDate)) { bm.AddDate = DateTime.Now; }
                    AddImportBookmark(parent_category, bm);
                }
            }
        }
        #endregion

        #region StorURL Online
        private void importStorURLOnlineToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // InputBox returns an empty string when cancelled, so both a cancel and an empty name
            // stop here.
            string username = Interaction.InputBox("Type your StorURL Online user name:", "StorURL Online", "");
            if (username == String.Empty) { return; }

            PasswordDialog pd = new PasswordDialog();
            pd.StartPosition = FormStartPosition.CenterParent;
            pd.ShowPassword = false;
            pd.DialogText = "Type the StorURL Online password for " + username + ":";
            if (pd.ShowDialog(this) != DialogResult.OK) { return; }

            NameValueCollection postData = new NameValueCollection();
            postData.Add("username", username);
            postData.Add("password", pd.Password);
            postData.Add("fromdesktop", "requesting from the desktop app");

            WebClient webClient = new WebClient();
            // The user name and password are posted as form fields, and the reply is read as UTF-8
            // text.
            string responseText = Encoding.UTF8.GetString(webClient.UploadValues("http://suonline.example/sync.php", postData));

            // A reply starting with "ERR" is an error; Substring(4) drops "ERR" and the one
            // character after it. Choosing to retry calls this handler again, which asks for the
            // name and password anew.
            if (responseText.StartsWith("ERR"))
            {
                DialogResult dbr = MessageBox.Show("An error has occurred. Information is as follows:" + Environment.NewLine + Environment.NewLine + responseText.Substring(4) + Environment.NewLine + Environment.NewLine + "Would you like to try again?",
                    "Error synchronizing", MessageBoxButtons.YesNo, MessageBoxIcon.Error);
                if (dbr == DialogResult.Yes) { importStorURLOnlineToolStripMenuItem_Click(sender, e); }
                return;
            }

            // The reply text itself, not a file name, is the worker's argument; the exported-file
            // item below passes a file's text in the same way.
            StartImport("Importing from StorURL Online...", importSUOnlineWorker_DoWork, responseText);
        }

        private void importStorURLOnlineExportedFileToolStripMenuItem_Click(object sender, EventArgs e)
        {
            OpenFileDialog ofd = new OpenFileDialog();
            ofd.Filter = "StorURL Online Export (*.txt)|*.txt|All Files|*.*";
            if (ofd.ShowDialog(this) == DialogResult.OK)
            {
                StartImport("Importing a StorURL Online export...", importSUOnlineWorker_DoWork, File.ReadAllText(ofd.FileName));
            }
        }

        /// <summary>
        /// One row a bookmark: title TAB url TAB description ("[][]" for its line breaks) TAB
        /// online category; each online category becomes a category.
        /// </summary>
        void importSUOnlineWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            string text = e.Argument.ToString();
            using (SQLiteTransaction transaction = this.connection.BeginTransaction())
            {
                TreeNode onlinenode = AddImportCategory(null, ImportName("StorURL Online"));
                Dictionary<string, TreeNode> folders = new Dictionary<string, TreeNode>(StringComparer.OrdinalIgnoreCase);
                int count = 0;

                // Rows are split on LF and a trailing CR is trimmed, so LF and CRLF text read
                // alike; columns are split on tabs.
                foreach (string row in text.Split('\n'))
                {
                    string[] data = row.TrimEnd('\r').Split('\t');
                    // Rows with fewer than four columns, such as a blank last line, are skipped;
                    // extra columns are ignored.
                    if (data.Length < 4) { continue; }

                    Bookmark bm = new Bookmark();
                    bm.Name = data[0];
                    bm.URL = data[1];
                    // Example: "one[][]two" becomes "one" and "two" on two lines.
                    bm.Description = data[2].Replace("[][]", Environment.NewLine);
                    bm.AddDate = DateTime.Now;
                    // The online category is read as a folder path, so "A/B" makes nested
                    // categories; an empty one puts the bookmark into the import category itself.
                    AddImportBookmark(ImportFolderPath(onlinenode, folders, data[3]), bm);
                    count++;
                }

                // Text without a single valid row throws and is rolled back. Empty or
                // whitespace-only text does not throw, and leaves an empty dated category.
                if (count == 0 && text.Trim() != String.Empty) { throw new InvalidDataException("This is not a StorURL Online export."); }
                transaction.Commit();
                e.Result = onlinenode;
            }
        }
        #endregion

        #region Export, HTML and backup
        private List<KeyValuePair<int, string>> SubCategories(int parent)
        {
            List<KeyValuePair<int, string>> categories = new List<KeyValuePair<int, string>>();
            // name+0 makes SQLite read a name's leading number, or 0 when it has none. So "10
            // Misc", "2 News" and "Apps" sort as Apps (0), 2 News (2), 10 Misc (10), with ties
            // ordered by name.
            SQLiteCommand query = new SQLiteCommand("select id, name from categories where parent = @parent order by name+0 asc, name asc", this.connection);
            query.Parameters.Add(new SQLiteParameter("@parent", parent));
            // The list is filled and the reader closed before returning, so callers can run
            // further queries while walking the result.
            using (SQLiteDataReader reader = query.ExecuteReader())
            {
                while (reader.Read())
                {
                    categories.Add(new KeyValuePair<int, string>(Convert.ToInt32(reader["id"]), reader["name"].ToString()));
                }
            }
            return categories;
        }

        /// <summary>
        /// Calls open for the category, bookmark for each of its bookmarks, walks its
        /// subcategories the same way and then calls close.
        /// </summary>
        private void WalkCategory(int id, string name, Action<string> open, Action<Bookmark> bookmark, Action close)
        {
            open(name);
            // Bookmarks are sorted by plain name, unlike the numeric-first order used for
            // categories.
            SQLiteCommand query = new SQLiteCommand("select * from urls where parent = @category order by name asc", this.connection);
            query.Parameters.Add(new SQLiteParameter("@category", id));
            using (SQLiteDataReader reader = query.ExecuteReader())
            {
                while (reader.Read())
                {
                    bookmark(new Bookmark(reader));
                }
            }
            // Subcategories follow the category's own bookmarks, each wrapped in its own open and
            // close calls.
            foreach (KeyValuePair<int, string> sub in SubCategories(id))
            {
                WalkCategory(sub.Key, sub.Value, open, bookmark, close);
            }
            close();
        }

        /// <summary>
        /// The selected category, or every root category for the entire database.
        /// </summary>
        private List<KeyValuePair<int, string>> ExportCategories(bool entireDatabase)
        {
            if (entireDatabase) { return SubCategories(0); }

            List<KeyValuePair<int, string>> categories = new List<KeyValuePair<int, string>>();
            // Only a node whose Tag is a positive category id qualifies. Any other node, or no
            // selection, gives an empty list after the message, which callers take as nothing to
            // do.
            if (tvMain.SelectedNode != null && Convert.ToInt32(tvMain.SelectedNode.Tag) > 0)
            {
                categories.Add(new KeyValuePair<int, string>(Convert.ToInt32(tvMain.SelectedNode.Tag), tvMain.SelectedNode.Text));
            }
            else
            {
                MessageBox.Show("Select a category first.", "No category selected", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            return categories;
        }

        private string AskSaveFile(string filter, string filename)
        {
            SaveFileDialog sfd = new SaveFileDialog();
            sfd.Filter = filter;
            sfd.FileName = filename;
            // null stands for a cancelled dialog.
            return sfd.ShowDialog(this) == DialogResult.OK ? sfd.FileName : null;
        }

        private void exportCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ExportNetscape(ExportCategories(false));
        }

        private void exportDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            ExportNetscape(ExportCategories(true));
        }

        /// <summary>
        /// Writes the categories as a Netscape bookmark file, the format browsers import.
        /// </summary>
        private void ExportNetscape(List<KeyValuePair<int, string>> categories)
        {
            // An empty list, from no selected category or an empty database, writes nothing and
            // asks for no file.
            if (categories.Count == 0) { return; }
            string filename = AskSaveFile("Bookmarks HTML File (*.html)|*.html", "bookmarks.html");
            if (filename == null) { return; }

            // The epoch is in UTC because ADD_DATE is written in seconds since it, the unit
            // importNetscapeWorker_DoWork reads back.
            DateTime epoch = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc);
            StringBuilder sb = new StringBuilder();
            sb.AppendLine("<!DOCTYPE NETSCAPE-Bookmark-file-1>");
            sb.AppendLine("<META HTTP-EQUIV=\"Content-Type\" CONTENT=\"text/html; charset=UTF-8\">");
            sb.AppendLine("<TITLE>Bookmarks</TITLE>");
            sb.AppendLine("<H1>Bookmarks</H1>");
            sb.AppendLine("<DL><p>");
            // indent grows by four spaces in open and shrinks by four in close, so each nested DL
            // sits one step deeper.
            string indent = "    ";
            foreach (KeyValuePair<int, string> category in categories)
            {
                WalkCategory(category.Key, category.Value,
                    name => { sb.AppendLine(indent + "<DT><H3>" + WebUtility.HtmlEncode(name) + "</H3>"); sb.AppendLine(indent + "<DL><p>"); indent += "    "; },
                    bm =>
                    {
                        // AddDate is converted to UTC before the subtraction. Dates before the
                        // epoch, such as DateTime.MinValue, become 0.
                        long added = Math.Max(0, (long)(bm.AddDate.ToUniversalTime() - epoch).TotalSeconds);
                        sb.AppendLine(String.Format("{0}<DT><A HREF=\"{1}\" ADD_DATE=\"{2}\">{3}</A>", indent, WebUtility.HtmlEncode(bm.URL), added, WebUtility.HtmlEncode(bm.Name)));
                        // The DD follows its A, which is where the Netscape importer attaches it
                        // to the bookmark before it.
                        if (bm.Description != String.Empty) { sb.AppendLine(indent + "<DD>" + WebUtility.HtmlEncode(bm.Description)); }
                    },
                    () => { indent = indent.Substring(4); sb.AppendLine(indent + "</DL><p>"); });
            }
            sb.AppendLine("</DL><p>");
            File.WriteAllText(filename, sb.ToString());
            this.lStatusText.Text = "Bookmarks exported to " + filename;
        }

        private void htmlSelectedCategoryToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The selected category's name titles the page and names the file; the entire-database
            // item below uses the database file's name.
            GenerateHTML(ExportCategories(false), tvMain.SelectedNode == null ? String.Empty : tvMain.SelectedNode.Text);
        }

        private void htmlEntireDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            GenerateHTML(ExportCategories(true), Path.GetFileNameWithoutExtension(db_file));
        }

        /// <summary>
        /// A page of the categories' bookmarks in one table, styled by the profile's storurl.css
        /// (StylesheetEditor lists the classes it uses).
        /// </summary>
        private void GenerateHTML(List<KeyValuePair<int, string>> categories, string title)
        {
            if (categories.Count == 0) { return; }
            string filename = AskSaveFile("HTML Page (*.html)|*.html", title + ".html");
            if (filename == null) { return; }

            // The profile's stylesheet is copied into the page, so the page needs no other file;
            // without a stylesheet the style element is empty.
            string cssfile = Path.Combine(ProfileFolder, "storurl.css");
            StringBuilder sb = new StringBuilder();
            sb.AppendLine("<!DOCTYPE html>");
            sb.AppendLine("<html><head><meta charset=\"utf-8\"><title>" + WebUtility.HtmlEncode(title) + "</title>");
            sb.AppendLine("<style type=\"text/css\">" + (File.Exists(cssfile) ? File.ReadAllText(cssfile) : String.Empty) + "</style></head>");
            sb.AppendLine("<body><h1>" + WebUtility.HtmlEncode(title) + "</h1>");
            sb.AppendLine("<table><thead><tr><th>Name</th><th>URL</th><th>Description</th></tr></thead><tbody>");
            // path holds the names of the open categories. open appends one and writes the full
            // path as a heading row, and close drops it, so "Work" then "News" gives "Work >
            // News".
            List<string> path = new List<string>();
            foreach (KeyValuePair<int, string> category in categories)
            {
                WalkCategory(category.Key, category.Value,
                    name => { path.Add(name); sb.AppendLine("<tr><td class=\"category\" colspan=\"3\">" + WebUtility.HtmlEncode(String.Join(" > ", path)) + "</td></tr>"); },
                    bm => sb.AppendLine(String.Format("<tr class=\"bookmark\"><td class=\"bookmark_title\"><a href=\"{0}\">{1}</a></td><td class=\"bookmark_url\">{0}</td><td class=\"bookmark_description\">{2}</td></tr>",
                        WebUtility.HtmlEncode(bm.URL), WebUtility.HtmlEncode(bm.Name), WebUtility.HtmlEncode(bm.Description).Replace("\n", "<br>"))),
                    () => path.RemoveAt(path.Count - 1));
            }
            sb.AppendLine("</tbody></table>");
            sb.AppendLine("<div class=\"footer\">Generated by StorURL on " + DateTime.Now.ToString("f") + "</div></body></html>");
            File.WriteAllText(filename, sb.ToString());
            this.lStatusText.Text = "HTML page saved to " + filename;
        }

        private void stylesheetToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StylesheetEditor editor = new StylesheetEditor(ProfileFolder);
            editor.ShowDialog(this);
            // A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            editor.Dispose();
        }

        /// <summary>
        /// Zips a copy of the database file where the user picks; the folder is remembered in the
        /// options as BackupPath.
        /// </summary>
        private void backupDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            SaveFileDialog sfd = new SaveFileDialog();
            sfd.Filter = "StorURL Backup (*.zip)|*.zip";
            // The suggested name is the database's name followed by the current date as
            // year-month-day.
            sfd.FileName = Path.GetFileNameWithoutExtension(db_file) + " " + DateTime.Now.ToString("yyyy-MM-dd") + ".zip";
            if (AppSettings.BackupPath != null && Directory.Exists(AppSettings.BackupPath))
            {
                sfd.InitialDirectory = AppSettings.BackupPath;
            }

            if (sfd.ShowDialog(this) == DialogResult.OK)
            {
                using (ZipOutputStream zip = new ZipOutputStream(File.Create(sfd.FileName)))
                using (FileStream db = new FileStream(db_file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                {
                    // The zip holds one entry, named after the database file without its folder.
                    zip.PutNextEntry(new ZipEntry(Path.GetFileName(db_file)));
                    db.CopyTo(zip);
                }

                // The folder is remembered only after the zip has been written.
                AppSettings.BackupPath = Path.GetDirectoryName(sfd.FileName);
                this.SaveSettings();
                this.lStatusText.Text = "Database backed up to " + sfd.FileName;
            }
        }
        #endregion
    }
}
